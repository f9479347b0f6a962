' The approval, routing, notes and attachment jobs, run from the program's start through its menu
' items and the dialogs they open: approve (with a note), refer, re-route, show, approval notes,
' repair a lost route, list waiting, the notes and the attachments (an uploaded file downloads back
' byte for byte); then the rules those jobs rest on and the mistakes their code checks for.

Imports System.IO
Imports System.Reflection
Imports TELTANORSystem.AppServer
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

''' <summary>
''' Drives the fixture's running program from the test thread. Each window step goes to the UI
''' thread through TestSupport's OnUi, or BeginOnUi when the step opens a modal form or message box
''' that would block. Results are read back from DataStore's route, po_req_header, d_notepad and
''' attachments tables, or from AppServer's request log. The constructor puts the main window back
''' on the user's own queue before every test, and Dispose closes whatever a test left open, so
''' tests that share one program start from the same screen. Tests that change stored rows, server
''' options or registered AppServer handlers put them back in Finally blocks, and PutWaitingAt and
''' ClearReferralsAndComments first move a requisition to a known step.
''' </summary>
Public Class RoutingTests
    Implements IClassFixture(Of ProgramFixture), IDisposable

    ''' <summary>
    ''' The fixture owns the one running program, so every test reaches the same main window through
    ''' this field, and any state a test leaves in that window carries over to the next test.
    ''' </summary>
    Private ReadOnly _Program As ProgramFixture

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this constructor runs before
    ''' every test, with the shared fixture passed in.
    ''' </summary>
    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
        ' Each test starts on the user's own queue, read again from the store.
        WaitIdle()
        TestSupport.OnUi(Sub()
                             ' Clearing the superuser queue makes RefreshQueue read the user's own
                             ' queue, not a queue that an earlier test chose with ShowQueue.
                             modGlobal.strSuperuserQueue = ""
                             Main.tsbQueueMgt.PerformClick()
                             Invoke(Main, "RefreshQueue")
                         End Sub)
    End Sub

    ''' <summary>Each test ends with the main window done with its command (it may still read the queue).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' A test that failed half way may have left its dialogs (or a message box) open.
        For attempt As Integer = 1 To 5
            ' Only visible forms count, and the main window and the wait form are left alone. The
            ' list is reversed so that open(0) is the form opened last, which a chain of modal
            ' dialogs needs closed first.
            Dim open As List(Of Form) = TestSupport.OnUi(Function() Application.OpenForms.Cast(Of Form).
                                                                 Where(Function(x) x IsNot Main AndAlso x.Visible AndAlso Not TypeOf x Is frmWait).Reverse.ToList)
            ' Each round closes one form. The loop stops as soon as nothing is open, and it runs
            ' at most five rounds.
            If open.Count = 0 Then Exit For
            ' The close is started asynchronously, so the test thread is not held inside the UI
            ' call while the form runs its own closing code.
            TestSupport.BeginOnUi(Sub()
                                      Dim top As Form = open(0)
                                      ' A message box is answered by setting its DialogResult,
                                      ' which ends its modal loop. Any other form is closed.
                                      If top.GetType.Name = "MessageBoxForm" Then top.DialogResult = DialogResult.Cancel Else top.Close()
                                  End Sub)
            ' The UI pumps messages until the form has hidden, within a bounded wait. The next
            ' round then looks again at what is still open.
            TestSupport.OnUi(Sub() TestSupport.PumpUntil(Function() Not open(0).Visible, 2000))
        Next
        ' The test ends only once the main window is idle, so the next constructor never starts
        ' over a command that is still running.
        WaitIdle()
    End Sub

    Private ReadOnly Property Main As frmMain
        Get
            Return _Program.MainForm
        End Get
    End Property

#Region "Helpers"
    ''' <summary>The requisitions of the queue grid (on the UI thread).</summary>
    Private Function QueueRows() As List(Of String)
        ' Column 2 holds the requisition number, trimmed of padding. The grid is read directly, so
        ' callers must already be on the UI thread.
        Return Enumerable.Range(0, Main.grdQueueResults.RowCount).Select(Function(i) CStr(Main.grdQueueResults.GetCellValue(2, i)).Trim).ToList
    End Function

    ''' <summary>The requisitions of the queue grid once the main window is done with its command.</summary>
    Private Function QueueReqs() As List(Of String)
        ' Waiting first means the rows come from a finished refresh rather than a grid still being
        ' filled.
        WaitIdle()
        Return TestSupport.OnUi(Function() QueueRows())
    End Function

    ''' <summary>Waits until the main window has ended its command (its wait cursor) and no request is out.</summary>
    Private Sub WaitIdle()
        ' Both conditions are needed. The wait cursor marks the window's own command, and
        ' _IsProcessing marks a request still waiting on the server.
        TestSupport.WaitUntil(Function() Main.Cursor IsNot Cursors.WaitCursor AndAlso Not modGlobal._IsProcessing, "the main window is idle")
    End Sub

    ''' <summary>Checks the queue rows of the requisitions (and clears the others).</summary>
    Private Sub CheckQueueRow(ByVal ParamArray prNos() As String)
        TestSupport.OnUi(Sub()
                             Dim grid = Main.grdQueueResults
                             For i As Integer = 0 To grid.RowCount - 1
                                 ' Column 0 is the check box. Every row is written, so checks left
                                 ' by an earlier test are cleared and only the named requisitions
                                 ' stay checked.
                                 grid.SetCellValue(0, i, prNos.Contains(CStr(grid.GetCellValue(2, i)).Trim))
                             Next
                             ' Ending the edit leaves the grid holding the values just set, so the
                             ' menu command that follows reads them.
                             grid.EndEdit()
                         End Sub)
        ' Each named requisition must be in the queue. A missing one fails here, not in a later
        ' step that would find nothing checked.
        Assert.Subset(QueueReqs().ToHashSet, prNos.ToHashSet)
    End Sub

    ''' <summary>Shows the queue of another queue (Select Processing Queue, JBUYER is a routing superuser).</summary>
    Private Sub ShowQueue(ByVal queue As String)
        TestSupport.OnUi(Sub()
                             modGlobal.strSuperuserQueue = queue
                             ' Nothing waits here. The next QueueReqs or CheckQueueRow waits for
                             ' this refresh through WaitIdle.
                             Invoke(Main, "RefreshQueue")
                         End Sub)
    End Sub

    ''' <summary>Starts the action on the UI thread (it opens a modal form) and returns the form once it is enabled.</summary>
    Private Function OpenDialog(Of TForm As Form)(ByVal open As Action, Optional ByVal ready As Func(Of TForm, Boolean) = Nothing) As TForm
        ' BeginOnUi and not OnUi, because the action opens a modal form and a blocking call would
        ' not return until that form closed.
        TestSupport.BeginOnUi(open)
        Dim f As TForm = TestSupport.WaitForForm(Of TForm)()
        ' The form counts as ready once it is enabled and no request is out. The optional ready
        ' check covers forms that fill a list or grid after they become enabled.
        TestSupport.WaitUntil(Function() f.Enabled AndAlso Not modGlobal._IsProcessing AndAlso (ready Is Nothing OrElse ready(f)),
                              "the " & GetType(TForm).Name & " has read its data")
        Return f
    End Function

    Private Sub WaitClosed(ByVal f As Form)
        ' Callers use this both after a Save that closes the form itself and after CloseForm. A
        ' hidden form is taken as closed.
        TestSupport.WaitUntil(Function() Not f.Visible, "the " & f.GetType.Name & " closes")
    End Sub

    Private Sub CloseForm(ByVal f As Form)
        ' The close runs on the UI thread, and the test then waits until the form is really hidden
        ' before going on.
        TestSupport.OnUi(Sub() f.Close())
        WaitClosed(f)
    End Sub

    ''' <summary>The route rows of a requisition of district 01, year 27, in step order.</summary>
    Private Shared Function Route(ByVal prNo As String) As List(Of StoreRow)
        ' The sort key lets series outrank seq, and seq outrank suffix. For example, series 1 seq
        ' 3 suffix 1 gives 1003001, which sorts before series 2 seq 1 suffix 0 at 2001000. This
        ' holds while seq and suffix stay below 1000.
        Return DataStore.FindAll("route", "District", "01", "Year", "27", "PrNo", prNo).
            OrderBy(Function(r) r.Int("Series") * 1000000 + r.Int("Seq") * 1000 + r.Int("Suffix")).ToList
    End Function

    Private Shared Function Waiting(ByVal prNo As String) As StoreRow
        ' Returns Nothing when no step waits, such as after approval at the last step. It throws
        ' if two steps of the route are waiting.
        Return Route(prNo).SingleOrDefault(Function(r) r("Status") = "W")
    End Function

    Private Shared Function Header(ByVal prNo As String) As StoreRow
        Return DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", prNo)
    End Function

    ''' <summary>Test set-up: the requisition waits at step seq of its series 01 (earlier steps approved, later ones pending).</summary>
    Private Shared Sub PutWaitingAt(ByVal prNo As String, ByVal seq As Integer)
        ' Series other than 01, as left by a re-route, are deleted first, so series 01 is again
        ' the whole route. The match is on requisition and year only, so every district is
        ' included.
        DataStore.Delete("route", Function(r) r("PrNo") = prNo AndAlso r("Year") = "27" AndAlso r.Int("Series") <> 1)
        Dim queue As String = ""
        DataStore.Update("route", Function(r) r("PrNo") = prNo AndAlso r("Year") = "27",
                         Sub(r)
                             ' For seq 2, a route with seqs 1, 2 and 3 becomes A, W and P.
                             ' Referral rows that share a seq with their step take that step's
                             ' status.
                             r("Status") = If(r.Int("Seq") < seq, "A", If(r.Int("Seq") = seq, "W", "P"))
                             ' The queue is captured inside the update lambda. If several rows
                             ' share the seq, the last row visited wins; if no row has it, queue
                             ' stays empty.
                             If r.Int("Seq") = seq Then queue = r("Queue")
                         End Sub)
        ' The header's QueueCode follows the waiting step, because the approval tests check both
        ' the step and the header for the same queue.
        DataStore.Update("po_req_header", Function(h) h("PrNo") = prNo AndAlso h("PrRefYear") = "27", Sub(h) h("QueueCode") = queue)
    End Sub

    ''' <summary>A file of every byte value whose length leaves a remainder of 129 after the 128-byte pieces of an upload.</summary>
    Private Shared Function TestFile(ByVal name As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath, "routingtests-" & name)
        ' The file is 128*4+129 = 641 bytes long. Because 7 is odd, (i*7+3) Mod 256 takes each of
        ' the 256 byte values exactly once for i from 0 to 255, so every value, 0 and 255
        ' included, is in the file.
        File.WriteAllBytes(path, Enumerable.Range(0, 128 * 4 + 129).Select(Function(i) CByte((i * 7 + 3) Mod 256)).ToArray)
        Return path
    End Function

    ''' <summary>Answers the file dialog a form opened (Mono's FileDialog) with the file.</summary>
    Private Sub PickFile(ByVal dialog As FileDialog, ByVal path As String)
        ' The dialog's private fields are read by reflection under the names Mono's FileDialog
        ' uses, so this helper depends on that implementation.
        Dim member = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
        ' The form under test opens the dialog on the UI thread. Waiting for the dialog's inner
        ' form to show keeps the path from being typed before the dialog exists.
        TestSupport.WaitUntil(Function() CType(member("form"), Form).Visible, "the file dialog opens")
        TestSupport.OnUi(Sub()
                             ' Setting the name box and clicking its Open or Save button answers
                             ' the dialog the way a user would, so the form under test gets the
                             ' file through its normal path.
                             CType(member("fileNameComboBox"), ComboBox).Text = path
                             CType(member("openSaveButton"), Button).PerformClick()
                         End Sub)
    End Sub

    ''' <summary>The bytes a downloaded attachment was written with, from the user's temp folder.</summary>
    Private Shared Function Downloaded(ByVal fileName As String) As Byte()
        Dim folder As String = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser
        ' These are two spellings of the same place, one built with Path.Combine and one joined
        ' with backslashes. The first that exists is read, and First throws when neither exists,
        ' which fails the test.
        Dim candidates() As String = {Path.Combine(folder, "temp", fileName), folder & "\temp\" & fileName}
        Return File.ReadAllBytes(candidates.First(Function(c) File.Exists(c)))
    End Function

    ''' <summary>The rows of frmViewFiles' grid: document and deleted flag.</summary>
    Private Function ViewFilesRows(ByVal f As frmViewFiles) As List(Of String)
        ' Column 0 is the document ID and column 11 the deleted flag. They are joined as text such
        ' as "000000101|N", so whole rows can be compared as strings.
        Return TestSupport.OnUi(Function() Enumerable.Range(0, f.grdMain.RowCount).Select(Function(i) CStr(f.grdMain.GetCellValue(0, i)) & "|" & CStr(f.grdMain.GetCellValue(11, i))).ToList)
    End Function

    ''' <summary>The rows of frmViewFilesQuick's grid: document and deleted flag.</summary>
    Private Function QuickRows(ByVal quick As frmViewFilesQuick) As List(Of String)
        ' The quick view keeps the same two values one column further on, in columns 1 and 12,
        ' joined the same way.
        Return TestSupport.OnUi(Function() Enumerable.Range(0, quick.grdMain.RowCount).Select(Function(i) CStr(quick.grdMain.GetCellValue(1, i)) & "|" & CStr(quick.grdMain.GetCellValue(12, i))).ToList)
    End Function

    Private Shared Function StoredBytes(ByVal docID As String) As Byte()
        ' Attachment content is kept as base64. DocID is compared as a number, so "101" and
        ' "000000101" find the same row.
        Return Convert.FromBase64String(DataStore.Find("attachments", Function(r) r.Int("DocID") = CInt(docID))("Content"))
    End Function

    ''' <summary>Clicks a navigation button of the re-route form and waits until the requisition it moved to is read (a message box on the way is answered).</summary>
    Private Sub ReRouteMoveTo(ByVal f As frmReRoute, ByVal button As ToolStripButton)
        ' Started asynchronously because the move may raise a message box, which would block a
        ' synchronous call.
        TestSupport.BeginOnUi(Sub() button.PerformClick())
        TestSupport.WaitUntil(Function()
                                  ' Any message box raised by the move is answered with OK on each
                                  ' poll. Polling goes on until no box is left and the form has
                                  ' re-enabled with no request out.
                                  Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = "MessageBoxForm" AndAlso x.Visible)
                                  If box IsNot Nothing Then box.DialogResult = DialogResult.OK
                                  Return box Is Nothing AndAlso f.Enabled AndAlso Not modGlobal._IsProcessing
                              End Function, "the re-route form has read the requisition")
    End Sub

    ''' <summary>A comment whose first line fills 50 characters just before a space, and whose next line holds braces.</summary>
    Private Const BracedComment As String = "Please recheck the supplies balance before the end of the month {per board policy}."
    ''' <summary>
    ''' "Please recheck the supplies balance before the end" is exactly 50 characters. The space
    ''' that is the 51st character becomes a line feed when stored, while the braces stay as typed.
    ''' </summary>
    Private Const BracedCommentStored As String = "Please recheck the supplies balance before the end" & vbLf & "of the month {per board policy}."

    ''' <summary>Test set-up and clean-up: the requisition loses the referral steps and the comments the tests gave it.</summary>
    Private Shared Sub ClearReferralsAndComments(ByVal prNo As String)
        ' Suffix 0 is the step itself, and any other suffix is a referral row that Refer added
        ' under a step. Deleting those rows leaves only the route's own steps.
        DataStore.Delete("route", Function(r) r("PrNo") = prNo AndAlso r("Year") = "27" AndAlso r.Int("Suffix") <> 0)
        ' Blanking every comment lets a test read back only the comment it stored itself.
        DataStore.Update("route", Function(r) r("PrNo") = prNo AndAlso r("Year") = "27", Sub(r) r("Comment") = "")
    End Sub
#End Region

#Region "Approve"
    <Fact>
    Public Sub ApproveWithNote_MovesTheRequisitionOnWithTheComment()
        ' Step 1 is set waiting, so approving moves the requisition on to the next step.
        PutWaitingAt("000104", 1)
        ' The grid is refreshed because PutWaitingAt changed the store behind it.
        TestSupport.OnUi(Sub() Invoke(Main, "RefreshQueue"))
        CheckQueueRow("000104")
        Dim f As frmReqNotes = OpenDialog(Of frmReqNotes)(Sub() Main.mnuApproveWithNote.PerformClick())
        TestSupport.OnUi(Sub()
                             ' The line break is typed as a carriage return. The assert below
                             ' expects the stored comment to hold a line feed in its place.
                             TypeKeys(f.txtComments, "Custodial stock checked" & vbCr & "against the inventory.")
                             f.tsbSave.PerformClick()
                         End Sub)
        WaitClosed(f)

        Dim steps As List(Of StoreRow) = Route("000104")
        ' The first row of Route is series 01, step 1, suffix 0, by Route's sort key.
        Assert.Equal("A", steps(0)("Status"))
        Assert.Equal("JBUYER", steps(0)("ActionUser"))
        ' The note keeps its two lines.
        Assert.Equal("Custodial stock checked" & vbLf & "against the inventory.", steps(0)("Comment"))
        Assert.Equal("PURCH", Waiting("000104")("Queue"))
        Assert.Equal("PURCH", Header("000104")("QueueCode"))
        ' The queue was read again: the requisition now waits in the user's Purchasing queue.
        Assert.Contains("000104", QueueReqs())
    End Sub

    <Fact>
    Public Sub ApproveWithNote_KeepsABraceInTheComment_AndASpaceTypedAfterFiftyCharactersStartsNoLine()
        PutWaitingAt("000104", 1)
        ' Comments and referral rows are cleared before the test, so the first step's comment is
        ' only the one typed here. The Finally block clears them again.
        ClearReferralsAndComments("000104")
        Try
            TestSupport.OnUi(Sub() Invoke(Main, "RefreshQueue"))
            CheckQueueRow("000104")
            Dim f As frmReqNotes = OpenDialog(Of frmReqNotes)(Sub() Main.mnuApproveWithNote.PerformClick())
            TestSupport.OnUi(Sub()
                                 TypeKeys(f.txtComments, BracedComment)
                                 f.tsbSave.PerformClick()
                             End Sub)
            WaitClosed(f)
            ' The stored text is split at the space after the 50th character, as
            ' BracedCommentStored spells out.
            Assert.Equal(BracedCommentStored, Route("000104")(0)("Comment"))
        Finally
            ClearReferralsAndComments("000104")
        End Try
    End Sub

    <Fact>
    Public Sub ApproveWithNote_SavedAgainWhileTheServerHasNotAnswered_SendsTheApprovalOnce()
        PutWaitingAt("000104", 1)
        TestSupport.OnUi(Sub() Invoke(Main, "RefreshQueue"))
        CheckQueueRow("000104")
        Dim f As frmReqNotes = OpenDialog(Of frmReqNotes)(Sub() Main.mnuApproveWithNote.PerformClick())
        Assert.Equal(1, SentWhenSavedTwice(f, f.tsbSave, "06"))
        CloseForm(f)
        Assert.Equal("BUYREV", Waiting("000104")("Queue"))
    End Sub

    <Fact>
    Public Sub Approve_AtTheLastStep_ApprovesTheRequisitionWithTheDistrictsNextPO()
        ' No set-up is done: the test relies on 000102 waiting at its last step in the stored
        ' data.
        CheckQueueRow("000102")
        TestSupport.OnUi(Sub() Main.tsbApprove.PerformClick())
        ' The requisition leaving the queue grid is taken as the sign that the approval has ended.
        TestSupport.WaitUntil(Function() Not QueueRows().Contains("000102"), "000102 leaves the queue")

        Dim poNo As String = Header("000102")("PoNo")
        Assert.NotEqual("", poNo)
        ' A po_header row must exist with the same district, year and PO number, tied back to
        ' requisition 000102.
        Assert.NotNull(DataStore.Find("po_header", "PohxDist", "01", "PohxYear", "27", "PohxNo", poNo, "PohxReqNo", "000102"))
        Assert.Null(Waiting("000102"))
        Assert.Equal("", Header("000102")("QueueCode"))
    End Sub

    <Fact>
    Public Sub Approve_WhenTheDistrictDoesNotNumberPOs_AsksForTheNumber()
        ' AutoNumber set to N for year 27 makes the approval ask the user for the PO number. The
        ' Finally block sets it back to Y.
        DataStore.Update("po_options", Function(o) o("Year") = "27", Sub(o) o("AutoNumber") = "N")
        Try
            CheckQueueRow("000110")
            ' BeginOnUi because the click opens frmPONumber modally, and the test has to fill it
            ' in from its own thread.
            TestSupport.BeginOnUi(Sub() Main.mnuApprove.PerformClick())
            Dim ask As frmPONumber = TestSupport.WaitForForm(Of frmPONumber)()
            TestSupport.OnUi(Sub()
                                 ask.txtPONumber.Text = "000777"
                                 ask.btnOK.PerformClick()
                             End Sub)
            TestSupport.WaitUntil(Function() Not QueueRows().Contains("000110"), "000110 leaves the queue")
            Assert.Equal("000777", Header("000110")("PoNo"))
            ' Show names who assigned the PO, not MGARCIA, whose referred step sorts after it.
            Dim approved As New Requisition
            ' RequisitionRecord reads the approved requisition. frmShow gets it together with the
            ' caller name "frmRQInspect", as when opened from a requisition.
            TestSupport.OnUi(Sub() approved.RequisitionRecord("01", "27", "000110", "000000"))
            ' The ready check waits until the route list has lines, because the form enables
            ' before its data arrives.
            Dim f As frmShow = OpenDialog(Of frmShow)(Sub() Call New frmShow("frmRQInspect", approved).ShowDialog(Main), Function(x) x.lstData.Items.Count > 0)
            Assert.Equal("JBUYER", TestSupport.OnUi(Function() f.lblAssignedBy.Text.Trim))
            CloseForm(f)
        Finally
            DataStore.Update("po_options", Function(o) o("Year") = "27", Sub(o) o("AutoNumber") = "Y")
            ' 000110 waits at PURCH again for the other tests.
            DataStore.Update("route", Function(r) r("PrNo") = "000110" AndAlso r("Year") = "27" AndAlso r.Int("Seq") = 2 AndAlso r.Int("Suffix") = 0, Sub(r) r("Status") = "W")
            DataStore.Update("po_req_header", Function(h) h("PrNo") = "000110" AndAlso h("PrRefYear") = "27",
                             Sub(h)
                                 ' PoNo is cleared so a later approval of 000110 assigns a number
                                 ' again instead of finding one.
                                 h("PoNo") = ""
                                 h("QueueCode") = "PURCH"
                             End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Approve_WithoutAccounts_IsRefusedByAQueueThatNeedsThem()
        ' Step 2 of 000104 waits at PURCH, the queue the refusal message names.
        PutWaitingAt("000104", 2)
        TestSupport.OnUi(Sub() Invoke(Main, "RefreshQueue"))
        CheckQueueRow("000104")
        ' BeginOnUi because the refusal comes in a message box, which would block a synchronous
        ' call.
        TestSupport.BeginOnUi(Sub() Main.tsbApprove.PerformClick())
        Assert.Equal("Requisition 000104 has no accounts: queue PURCH cannot approve it without accounts.", AnswerMessageBox())
        ' The store is read only after the approval's request cycle ends, so the check sees the
        ' final state.
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing, "the approval ends")
        Assert.Equal("PURCH", Waiting("000104")("Queue"))
    End Sub
#End Region

#Region "Refer"
    <Fact>
    Public Sub Refer_SendsTheRequisitionToAnEarlierQueue_AndItsApprovalBringsItBack()
        CheckQueueRow("000101")
        Dim f As frmRefer = OpenDialog(Of frmRefer)(Sub() Main.mnuRefer.PerformClick())
        ' Column 1 of the refer grid lists the queues offered. The assert expects only the earlier
        ' steps, in step order.
        Dim queues As List(Of String) = TestSupport.OnUi(Function() Enumerable.Range(0, f.grdMain.RowCount).Select(Function(i) CStr(f.grdMain.GetCellValue(1, i))).ToList)
        Assert.Equal({"PRINC1", "BUDGET"}, queues)
        TestSupport.OnUi(Sub()
                             ' Row 1 is BUDGET, the second queue offered.
                             f.grdMain.GoToRow(1)
                             f.txtComments.Text = "Please recheck the supplies balance."
                             f.tsbSave.PerformClick()
                         End Sub)
        WaitClosed(f)

        Dim referred As StoreRow = Waiting("000101")
        Assert.Equal("BUDGET", referred("Queue"))
        Assert.Equal("Y", referred("Referred"))
        ' Suffix "01" marks the first referral row under that step.
        Assert.Equal("01", referred("Suffix"))
        Dim referrer As StoreRow = Route("000101").Single(Function(r) r("Queue") = "PURCH")
        ' The referring PURCH step goes back to pending and keeps the referral comment. It waits
        ' again only once BUDGET approves.
        Assert.Equal("P", referrer("Status"))
        Assert.Equal("Please recheck the supplies balance.", referrer("Comment"))
        Assert.DoesNotContain("000101", QueueReqs())

        ' Referring it again from the queue it was referred to is refused; approving sends it back.
        ShowQueue("BUDGET")
        ' Now seen as the BUDGET queue, through the superuser queue that ShowQueue set.
        CheckQueueRow("000101")
        ' The refusal message comes first, and the refer form still opens after it with Save
        ' disabled, so the click must not block.
        TestSupport.BeginOnUi(Sub() Main.mnuRefer.PerformClick())
        Assert.Equal("Requisition 000101 was referred to queue BUDGET by queue PURCH: approve it to send it back.", AnswerMessageBox())
        Dim again As frmRefer = TestSupport.WaitForForm(Of frmRefer)()
        TestSupport.WaitUntil(Function() again.Enabled, "the refer form is read")
        Assert.False(TestSupport.OnUi(Function() again.tsbSave.Enabled), "a referred requisition can't be referred again")
        CloseForm(again)

        CheckQueueRow("000101")
        TestSupport.OnUi(Sub() Main.tsbApprove.PerformClick())
        TestSupport.WaitUntil(Function() Not QueueRows().Contains("000101"), "000101 leaves the BUDGET queue")
        Assert.Equal("PURCH", Waiting("000101")("Queue"))
        ' ReferredBack Y marks the PURCH step as the one the requisition came back to after the
        ' referral.
        Assert.Equal("Y", Waiting("000101")("ReferredBack"))
    End Sub

    <Fact>
    Public Sub Refer_AtTheFirstStep_HasNoQueueToReferTo()
        ' ATHDIR holds 000105 at its first step, as the refusal message below confirms.
        ShowQueue("ATHDIR")
        CheckQueueRow("000105")
        TestSupport.BeginOnUi(Sub() Main.mnuRefer.PerformClick())
        Assert.Equal("Requisition 000105 has no earlier approval step to refer it to.", AnswerMessageBox())
        Dim f As frmRefer = TestSupport.WaitForForm(Of frmRefer)()
        TestSupport.WaitUntil(Function() f.Enabled, "the refer form is read")
        ' Save stays disabled when there is no earlier queue to refer to.
        Assert.False(TestSupport.OnUi(Function() f.tsbSave.Enabled))
        CloseForm(f)
        Assert.Equal("ATHDIR", Waiting("000105")("Queue"))
    End Sub

    <Fact>
    Public Sub Refer_KeepsABraceInTheComment_AndASpaceTypedAfterFiftyCharactersStartsNoLine()
        PutWaitingAt("000104", 2)
        ClearReferralsAndComments("000104")
        Try
            TestSupport.OnUi(Sub() Invoke(Main, "RefreshQueue"))
            CheckQueueRow("000104")
            ' No row is picked in the refer grid, so its current row decides the queue. The assert
            ' expects BUYREV.
            Dim f As frmRefer = OpenDialog(Of frmRefer)(Sub() Main.mnuRefer.PerformClick())
            TestSupport.OnUi(Sub()
                                 TypeKeys(f.txtComments, BracedComment)
                                 f.tsbSave.PerformClick()
                             End Sub)
            WaitClosed(f)
            Assert.Equal("BUYREV", Waiting("000104")("Queue"))
            ' The comment is stored on the referring PURCH step, not on the referral row created
            ' for BUYREV.
            Assert.Equal(BracedCommentStored, Route("000104").Single(Function(r) r("Queue") = "PURCH")("Comment"))
        Finally
            ClearReferralsAndComments("000104")
        End Try
    End Sub

    <Fact>
    Public Sub Refer_SavedAgainWhileTheServerHasNotAnswered_SendsTheReferralOnce()
        PutWaitingAt("000104", 2)
        TestSupport.OnUi(Sub() Invoke(Main, "RefreshQueue"))
        CheckQueueRow("000104")
        Dim f As frmRefer = OpenDialog(Of frmRefer)(Sub() Main.mnuRefer.PerformClick())
        Assert.Equal(1, SentWhenSavedTwice(f, f.tsbSave, "08"))
        CloseForm(f)
        Assert.Equal("PURCH", Waiting("000104")("Queue"))
    End Sub
#End Region

#Region "Re-route"
    <Fact>
    Public Sub ReRoute_ReplacesTheRemainingStepsWithARoute()
        ' The TECHDIR queue is shown first. The refresh after PutWaitingAt then reads it with
        ' 000103 waiting at step 1.
        ShowQueue("TECHDIR")
        PutWaitingAt("000103", 1)
        TestSupport.OnUi(Sub() Invoke(Main, "RefreshQueue"))
        CheckQueueRow("000103")
        Dim f As frmReRoute = OpenDialog(Of frmReRoute)(Sub() Main.mnuReRoute.PerformClick(),
                                                       Function(x) CType(x.grdRoute.Columns("Route"), DataGridViewComboBoxColumn).Items.Count > 0)
        TestSupport.OnUi(Sub()
                             f.rbtRoute.Checked = True
                             ' Row 1 is marked Replace. The assertions below show that the steps
                             ' from there on give way to the route's queues.
                             f.grdMain.Item("Action", 1).Value = "Replace"
                             Dim routes As DataGridViewComboBoxColumn = CType(f.grdRoute.Columns("Route"), DataGridViewComboBoxColumn)
                             ' The route is chosen by the start of its display text, whatever
                             ' follows in the item.
                             f.grdRoute.Item("Route", 0).Value = routes.Items.Cast(Of String).First(Function(s) s.StartsWith("PURCHASING"))
                             f.txtComments.Text = "Laptops go through buyer review."
                             f.tsbSave.PerformClick()
                         End Sub)
        WaitClosed(f)

        Dim steps As List(Of StoreRow) = Route("000103")
        ' Series 01 became history; the new series keeps TECHDIR waiting and replaces BUDGET and PURCH with the route.
        Assert.Equal({"X", "X", "X"}, steps.Where(Function(r) r.Int("Series") = 1).Select(Function(r) r("Status")))
        Dim newSeries As List(Of StoreRow) = steps.Where(Function(r) r.Int("Series") = 2).ToList
        ' The new series starts at the step that was waiting, then takes the route's queues in
        ' order.
        Assert.Equal({"TECHDIR", "BUYREV", "PURCH"}, newSeries.Select(Function(r) r("Queue")))
        Assert.Equal({"W", "P", "P"}, newSeries.Select(Function(r) r("Status")))
        Assert.Equal("TECHDIR", Header("000103")("QueueCode"))
    End Sub

    <Fact>
    Public Sub ReRoute_WithoutAnAction_SaysToPickAStep()
        ShowQueue("ATHDIR")
        CheckQueueRow("000105")
        Dim f As frmReRoute = OpenDialog(Of frmReRoute)(Sub() Main.mnuReRoute.PerformClick())
        TestSupport.BeginOnUi(Sub() f.tsbSave.PerformClick())
        Assert.Equal("You must select a node to insert/replace with a route/queue.", AnswerMessageBox())
        CloseForm(f)
        ' The highest series is still 1, which shows no re-route was stored.
        Assert.Equal(1, Route("000105").Max(Function(r) r.Int("Series")))
    End Sub

    <Fact>
    Public Sub ReRoute_ToAQueue_StoresTheCommentAsTyped()
        ShowQueue("TECHDIR")
        PutWaitingAt("000103", 1)
        ' Comments are blanked so the TECHDIR row ends up holding only the comment saved below.
        DataStore.Update("route", Function(r) r("PrNo") = "000103" AndAlso r("Year") = "27", Sub(r) r("Comment") = "")
        TestSupport.OnUi(Sub() Invoke(Main, "RefreshQueue"))
        CheckQueueRow("000103")
        ' The ready check waits until the queue list has items before one is picked.
        Dim f As frmReRoute = OpenDialog(Of frmReRoute)(Sub() Main.mnuReRoute.PerformClick(),
                                                       Function(x) CType(x.grdQueue.Columns("Queue"), DataGridViewComboBoxColumn).Items.Count > 0)
        ' A brace, and a full first line whose 51st character is a space.
        Dim first As String = "Budget code {TECH-27} covers the laptops and cases"
        Dim second As String = "once the buyer has checked the price."
        TestSupport.OnUi(Sub()
                             f.rbtQueue.Checked = True
                             ' After on row 0 inserts the queue after TECHDIR, which gives
                             ' TECHDIR, BUYREV, BUDGET and PURCH in the new series.
                             f.grdMain.Item("Action", 0).Value = "After"
                             ' Picked in the cell's list, as the user does: the grid's open edit, ended on Save, keeps only that.
                             f.grdQueue.CurrentCell = f.grdQueue.Item("Queue", 0)
                             f.grdQueue.BeginEdit(False)
                             Dim list As ComboBox = CType(f.grdQueue.EditingControl, ComboBox)
                             list.SelectedItem = list.Items.Cast(Of String).First(Function(s) s.StartsWith("BUYREV"))
                             ' The comment is set as one line. The first part is exactly 50
                             ' characters, so the 51st character is the space that joins the two
                             ' parts.
                             f.txtComments.Text = first & " " & second
                             f.tsbSave.PerformClick()
                         End Sub)
        WaitClosed(f)

        Dim steps As List(Of StoreRow) = Route("000103")
        Assert.Equal({"TECHDIR", "BUYREV", "BUDGET", "PURCH"}, steps.Where(Function(r) r.Int("Series") = 2).Select(Function(r) r("Queue")))
        ' The comment lands on TECHDIR's row of series 01, which is now history, with the space
        ' after the first 50 characters stored as a line feed.
        Assert.Equal(first & vbLf & second, steps.Single(Function(r) r.Int("Series") = 1 AndAlso r("Queue") = "TECHDIR")("Comment"))
    End Sub

    <Fact>
    Public Sub ReRoute_MovingToTheNextRequisition_ShowsOnlyWhatTheServerSentForIt()
        ' 000103 and 000105 both wait at BUDGET; the user checks both and re-routes.
        PutWaitingAt("000103", 2)
        ' Both requisitions wait at BUDGET. The Finally block puts 000105 back at step 1 and
        ' 000103 at step 2.
        PutWaitingAt("000105", 2)
        Try
            ShowQueue("BUDGET")
            ' Only these two requisitions are kept, in grid order, so reqs(0) is the one the form
            ' opens on and reqs(1) the next one.
            Dim reqs As List(Of String) = QueueReqs().Where(Function(n) n = "000103" OrElse n = "000105").ToList
            CheckQueueRow(reqs.ToArray)
            ' This lambda reads the combo column's items each time it is called, so it can be used
            ' again after the form has moved.
            Dim routeItems = Function(x As frmReRoute) CType(x.grdRoute.Columns("Route"), DataGridViewComboBoxColumn).Items
            Dim f As frmReRoute = OpenDialog(Of frmReRoute)(Sub() Main.mnuReRoute.PerformClick(), Function(x) routeItems(x).Count > 0)

            ' The next requisition has no routes: the first one's are no longer offered.
            AppServer.Register("*", "03", "10", Sub(r, p) p.SendRecords(New List(Of String), 62))
            ' The handler registered above stays in place until ClearRegistered, so it also
            ' answers whatever the move sends.
            ReRouteMoveTo(f, f.tsbNext)
            ' The main window's selected requisition follows the form's navigation, so it shows
            ' which requisition the form moved to.
            Assert.Equal(reqs(1), TestSupport.OnUi(Function() Main.QueueSelectedReq.Trim))
            Assert.Empty(TestSupport.OnUi(Function() routeItems(f).Cast(Of Object).ToList))

            ' The previous requisition's steps never come: none are shown and it can't be saved.
            AppServer.ClearRegistered()
            ' The earlier handler is cleared first, so only this registration, made with Nothing,
            ' applies when moving back.
            AppServer.Register("*", "03", "09", Nothing)
            ReRouteMoveTo(f, f.tsbPrevious)
            Assert.Equal(reqs(0), TestSupport.OnUi(Function() Main.QueueSelectedReq.Trim))
            ' No step rows are shown for the requisition whose steps never came.
            Assert.Equal(0, TestSupport.OnUi(Function() f.grdMain.RowCount))
            Assert.False(TestSupport.OnUi(Function() f.tsbSave.Enabled))
            CloseForm(f)
        Finally
            ' Handlers are cleared before the route rows are reset, so later tests talk to the
            ' normal server handlers.
            AppServer.ClearRegistered()
            PutWaitingAt("000105", 1)
            PutWaitingAt("000103", 2)
        End Try
    End Sub
#End Region

#Region "Show, approval notes, repair"
    <Fact>
    Public Sub Show_FromTheQueue_ListsTheRouteWithItsCommentsAndApprovers()
        CheckQueueRow("000110")
        Dim f As frmShow = OpenDialog(Of frmShow)(Sub() Main.tsbShow.PerformClick(), Function(x) x.lstData.Items.Count > 0)
        ' Checking chkApprove adds the approvers' lines to the list.
        TestSupport.OnUi(Sub() f.chkApprove.Checked = True)
        ' List lines are padded to fixed columns, so trailing spaces are trimmed before comparing.
        Dim lines As List(Of String) = TestSupport.OnUi(Function() f.lstData.Items.Cast(Of Object).Select(Function(o) o.ToString.TrimEnd).ToList)
        Assert.Contains(lines, Function(l) l.StartsWith("01  02  01  PRINC2"))
        Assert.Contains("    Quantities confirmed with the science teacher", lines)
        ' The referred approver's line carries both the user's code and name and their absence
        ' note.
        Assert.Contains(lines, Function(l) l.Contains("MGARCIA Maria Garcia") AndAlso l.Contains("Absent until 12/31/2026"))
        Assert.Contains("000110", TestSupport.OnUi(Function() f.lblReqNo.Text))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub Show_FromARequisition_ShowsItsPOAndWhoAssignedIt()
        Dim approved As New Requisition
        TestSupport.OnUi(Sub() approved.RequisitionRecord("01", "27", "000106", "000000"))
        Dim f As frmShow = OpenDialog(Of frmShow)(Sub() Call New frmShow("frmRQInspect", approved).ShowDialog(Main), Function(x) x.lstData.Items.Count > 0)
        ' 000106's PO is 000501, the PO number the stored data gives it.
        Assert.Equal("000501", TestSupport.OnUi(Function() f.lblPONumber.Text))
        Assert.Equal("JBUYER", TestSupport.OnUi(Function() f.lblAssignedBy.Text.Trim))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub ApprovalNotes_ListTheCommentsOfTheRoute()
        CheckQueueRow("000110")
        Dim key As String = TestSupport.OnUi(Function()
                                                 ' QueueRowSelected is called first, as the menu
                                                 ' tests also do, before QueueSelectedSeqSuf is read
                                                 ' and passed to the dialog.
                                                 Main.QueueRowSelected(False)
                                                 Return Main.QueueSelectedSeqSuf
                                             End Function)
        Dim f As frmApprovalNotes = OpenDialog(Of frmApprovalNotes)(Sub() Call New frmApprovalNotes(key, "000110").ShowDialog(Main), Function(x) x.grdData.RowCount > 0)
        Dim rows As List(Of String) = TestSupport.OnUi(Function() Enumerable.Range(0, f.grdData.RowCount).
                                                              Select(Function(i) CStr(f.grdData.GetCellValue(0, i)).Trim & "|" & CStr(f.grdData.GetCellValue(1, i)).Trim & "|" & CStr(f.grdData.GetCellValue(2, i))).ToList)
        ' The first comment shows a blank user column.
        Assert.Equal({"|PURCH|Please confirm the lab quantities", "MGARCIA|PRINC2|Quantities confirmed with the science teacher"}, rows)
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub RepairRoute_VerifiesThenSetsTheLostRouteWaiting()
        Dim f As frmRepairRoute = OpenDialog(Of frmRepairRoute)(Sub() Main.mnuRepairRoute.PerformClick())
        TestSupport.BeginOnUi(Sub()
                                  ' The number is typed short. The message below shows it padded
                                  ' to six digits, 000105.
                                  f.txtReqNumber.Text = "105"
                                  ' BeginOnUi because this verify ends in a message box.
                                  f.tsbSave.PerformClick()
                              End Sub)
        Assert.Equal("The route of requisition 000105 is not lost: it waits in queue ATHDIR.", AnswerMessageBox())
        ' The next save waits until the first one's wait cursor is gone.
        TestSupport.WaitUntil(Function() f.Cursor IsNot Cursors.WaitCursor, "the verify ends")

        TestSupport.OnUi(Sub()
                             ' For 000111 no message box is expected, so the click runs
                             ' synchronously.
                             f.txtReqNumber.Text = "111"
                             f.tsbSave.PerformClick()
                         End Sub)
        Assert.Equal("PURCH", Waiting("000111")("Queue"))
        Assert.Equal("PURCH", Header("000111")("QueueCode"))
        CloseForm(f)
        ' The program never disposes this dialog; left to the finalizer it can fail under Mono.
        TestSupport.OnUi(Sub() f.Dispose())
    End Sub
#End Region

#Region "List waiting"
    ''' <summary>List Waiting from the main menu, for all users' requisitions with the filters set: the requisitions found.</summary>
    Private Function ListWaiting(ByVal filters As Action(Of frmListWaiting)) As LWResults()
        Dim f As frmListWaiting = OpenDialog(Of frmListWaiting)(Sub() Main.mnuListWaiting.PerformClick())
        TestSupport.OnUi(Sub()
                             ' "N" lists every user's requisitions rather than only the signed-in
                             ' user's.
                             f.cboMyReqs.SelectedValue = "N"
                             filters(f)
                             f.tsbSearch.PerformClick()
                         End Sub)
        ' The dialog closes after a search that finds rows. The results are then read from
        ' modGlobal, where the search left them.
        WaitClosed(f)
        Return TestSupport.OnUi(Function() modGlobal._LWSearchResults)
    End Function

    <Fact>
    Public Sub ListWaiting_FillsTheMainGridWithTheWaitingRequisitionsFound()
        ' The main window is switched to its requisition view first, so grdReqResults is the grid
        ' that takes the results.
        TestSupport.OnUi(Sub() Main.tsbRequisition.PerformClick())
        Dim found As LWResults() = ListWaiting(Sub(f) f.cboSite.SelectedValue = "0001")
        ' The expected list comes from the store: year-27 headers at site 0001 that have a waiting
        ' step, sorted by number.
        Dim expected As List(Of String) = DataStore.FindAll("po_req_header", Function(h) h("PrRefYear") = "27" AndAlso h("Site") = "0001" AndAlso Waiting(h("PrNo")) IsNot Nothing).
                                              Select(Function(h) h("PrNo")).OrderBy(Function(n) n).ToList
        ' This guards against the test passing with both lists empty.
        Assert.NotEmpty(expected)
        Assert.Equal(expected, found.Select(Function(r) r.ReqNumber.Trim).OrderBy(Function(n) n).ToList)
        ' The main window fills its grid once the dialog's ShowDialog has returned.
        TestSupport.WaitUntil(Function() Main.grdReqResults.RowCount = expected.Count, "the main grid shows the " & expected.Count & " requisitions found")
    End Sub

    <Fact>
    Public Sub ListWaiting_SearchesOnTheQueueChosenAlone()
        Dim found As LWResults() = ListWaiting(Sub(f)
                                                   f.cboSite.SelectedValue = ""
                                                   f.cboQueue.SelectedValue = "PURCH"
                                                   f.cboWaiting.SelectedValue = "A"
                                               End Sub)
        ' The search request is the last one logged with these command and option codes. Its
        ' criteria are fixed-width slices of one string.
        Dim sent As ServerRequest = TestSupport.OnUi(Function() AppServer.Log.Last(Function(r) r.Command = "05" AndAlso r.CmdOption = "19"))
        ' The queue and waiting slices carry the values chosen, and the other two slices stay
        ' blank.
        Assert.Equal({"", "PURCH", "", "A"}, {sent.Crit(45, 16), sent.Crit(61, 12), sent.Crit(73, 16), sent.Crit(765, 1)})
        Dim expected As List(Of String) = DataStore.FindAll("po_req_header", Function(h) h("PrRefYear") = "27" AndAlso Waiting(h("PrNo"))?("Queue") = "PURCH").
                                              Select(Function(h) h("PrNo")).OrderBy(Function(n) n).ToList
        Assert.NotEmpty(expected)
        Assert.Equal(expected, found.Select(Function(r) r.ReqNumber.Trim).OrderBy(Function(n) n).ToList)
    End Sub

    <Fact>
    Public Sub ListWaiting_All_TakesTheVendorOfARequisitionWithAPOFromThePO()
        ' As a requisition added with its PO: the vendor is on the PO header alone.
        DataStore.Update("po_req_header", Function(h) h("PrNo") = "000106" AndAlso h("PrRefYear") = "27", Sub(h) h("RemoteVeNo") = "000000")
        ' The PO's vendor is set to 000101 while the requisition's own vendor is 000000, so the
        ' name can only come from the PO. The Finally block restores both to 000499.
        DataStore.Update("po_header", Function(p) p("PohxNo") = "000501" AndAlso p("PohxYear") = "27", Sub(p) p("PohxVeNo") = "000101")
        Try
            Dim found As LWResults() = ListWaiting(Sub(f)
                                                       f.txtVenNum.Text = "000101"
                                                       f.cboWaiting.SelectedValue = "A"
                                                   End Sub)
            ' Only 000106's row is checked, and its vendor name must be the one taken from the
            ' PO's vendor.
            Assert.Equal({"Acme School Supply"}, found.Where(Function(r) r.ReqNumber.Trim = "000106").Select(Function(r) r.VendorName.Trim))
        Finally
            DataStore.Update("po_req_header", Function(h) h("PrNo") = "000106" AndAlso h("PrRefYear") = "27", Sub(h) h("RemoteVeNo") = "000499")
            DataStore.Update("po_header", Function(p) p("PohxNo") = "000501" AndAlso p("PohxYear") = "27", Sub(p) p("PohxVeNo") = "000499")
        End Try
    End Sub

    <Fact>
    Public Sub ListWaiting_FindingNothing_SaysSoAndStaysOpen()
        Dim f As frmListWaiting = OpenDialog(Of frmListWaiting)(Sub() Main.mnuListWaiting.PerformClick())
        ' JBUYER's own requisitions are all at other sites than 0001.
        TestSupport.BeginOnUi(Sub()
                                  ' "Y" limits the search to the signed-in user's requisitions,
                                  ' and site 0001 holds none of them.
                                  f.cboMyReqs.SelectedValue = "Y"
                                  f.cboSite.SelectedValue = "0001"
                                  f.tsbSearch.PerformClick()
                              End Sub)
        ' BeginOnUi was needed because the empty result is reported in a message box.
        Assert.Equal("No records were found.", AnswerMessageBox())
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing, "the search ends")
        ' The dialog stays visible, unlike a search that finds rows.
        Assert.True(TestSupport.OnUi(Function() f.Visible))
        CloseForm(f)
    End Sub
#End Region

#Region "Notes"
    <Fact>
    Public Sub RQNote_FromTheQueue_IsAddedAsANoteEndedByWhoWroteIt()
        CheckQueueRow("000110")
        Dim f As frmNotes = OpenDialog(Of frmNotes)(Sub()
                                                        Main.QueueRowSelected(False)
                                                        Main.cmnuNotes2.PerformClick()
                                                    End Sub)
        TestSupport.OnUi(Sub()
                             f.txtNote.Text = "Lab order to arrive before the spring term."
                             f.tsbSaveAndReturn.PerformClick()
                         End Sub)
        WaitClosed(f)
        ' Note lines of type RQ for 000110, read back in sequence order.
        Dim lines As List(Of StoreRow) = DataStore.FindAll("d_notepad", "NtglType", "RQ", "NtglRefNo", "000110").OrderBy(Function(r) r.Int("NtglSeqNo")).ToList
        ' A blank line follows the text and closes the note.
        Assert.Equal({"Lab order to arrive before the spring term.", ""}, lines.Select(Function(r) r("NtglText")))
        ' Every line of the note carries the signed-in user's ID as its audit ID.
        Assert.All(lines, Sub(r) Assert.Equal("JBUYER", r("NtglAuditId")))
    End Sub

    <Fact>
    Public Sub Notes_OpenedViewOnly_CannotBeSaved_AndEntryModesCan()
        ' After the stored note of 000501: a two-line note, then a one-line note (a blank line ends each).
        Dim seq As Integer = 2
        For Each text As String In {"Unload at the back door.", "Call the office first.", "", "Invoice after delivery.", ""}
            ' The stored line with sequence 00000002 is copied as a template, so the new lines
            ' keep its other columns.
            Dim line As StoreRow = DataStore.Find("d_notepad", "NtglType", "PO", "NtglRefNo", "000501", "NtglSeqNo", "00000002").Copy
            seq += 1
            ' seq runs from 3 to 7, so the five lines get the eight-digit numbers 00000003 to
            ' 00000007.
            line("NtglSeqNo") = seq.ToString("00000000")
            line("NtglText") = text
            DataStore.Add("d_notepad", line)
        Next
        ' The ready check waits for three rows: the stored note, the two-line note and the
        ' one-line note.
        Dim viewOnly As frmNotes = OpenDialog(Of frmNotes)(Sub() Call New frmNotes(DATA_FORM_MODE.FORM_VIEW_ONLY, "PO", "000501", "27", "01").ShowDialog(Main), Function(x) x.grdNotes.RowCount = 3)
        Assert.False(TestSupport.OnUi(Function() viewOnly.tsbSave.Enabled OrElse viewOnly.txtNote.Enabled))
        ' Row 0, column 3 holds the text of the stored note.
        Assert.Equal("Vendor to deliver in two boxes per classroom.", TestSupport.OnUi(Function() CStr(viewOnly.grdNotes.GetCellValue(3, 0)).Trim))
        ' Each row keeps the height set for it: the two-line note stays taller than the one-line note after it.
        Assert.True(TestSupport.OnUi(Function() viewOnly.grdNotes.Rows(1).Height > viewOnly.grdNotes.Rows(2).Height), "both lines of the two-line note show")
        CloseForm(viewOnly)
        ' frmPOInspect opens them with ACTIVE_MODE (an add mode) for a user who may add notes.
        Dim entry As frmNotes = OpenDialog(Of frmNotes)(Sub() Call New frmNotes(DATA_FORM_MODE.ACTIVE_MODE, "PM", "000501", "27", "01").ShowDialog(Main))
        Assert.True(TestSupport.OnUi(Function() entry.tsbSave.Enabled AndAlso entry.txtNote.Enabled))
        ' BeginOnUi because saving an empty note is refused in a message box.
        TestSupport.BeginOnUi(Sub() entry.tsbSave.PerformClick())
        Assert.Equal("Comments can only be updated if they have an entry.", AnswerMessageBox())
        CloseForm(entry)
        ' The refused save leaves no PM note stored for 000501.
        Assert.Empty(DataStore.FindAll("d_notepad", "NtglType", "PM", "NtglRefNo", "000501"))
    End Sub
#End Region

#Region "Attachments"
    <Fact>
    Public Sub QuickAttachments_UploadedFileDownloadsBackByteForByte_ThenIsDeleted()
        Dim path As String = TestFile("quick.txt")
        CheckQueueRow("000110")
        Dim quick As frmViewFilesQuick = OpenDialog(Of frmViewFilesQuick)(Sub()
                                                                              Main.QueueRowSelected(False)
                                                                              Main.cmnuAttachments2.PerformClick()
                                                                          End Sub)
        ' BeginOnUi because Import opens frmUploadFileQuick modally.
        TestSupport.BeginOnUi(Sub() quick.tsbImport.PerformClick())
        Dim upload As frmUploadFileQuick = TestSupport.WaitForForm(Of frmUploadFileQuick)()
        PickFile(upload.OpenFileDialog1, path)
        ' Save is enabled only once the chosen file has been read.
        TestSupport.WaitUntil(Function() upload.tsbSave.Enabled, "the file is read")
        TestSupport.BeginOnUi(Sub() upload.tsbSave.PerformClick())
        Dim added As String = AnswerMessageBox()
        ' The message ends with the new DocID, which is taken from after its last space.
        Dim docID As String = added.Substring(added.LastIndexOf(" ") + 1)
        WaitClosed(upload)
        ' The stored content must match the test file byte for byte.
        Assert.Equal(File.ReadAllBytes(path), StoredBytes(docID))

        ' The grid row is found by the DocID in column 1, since the new file's position is not
        ' fixed.
        Dim row As Integer = TestSupport.OnUi(Function() Enumerable.Range(0, quick.grdMain.RowCount).First(Function(i) CStr(quick.grdMain.GetCellValue(1, i)) = docID))
        ' DisplaySelectedFile writes the download to the user's temp folder under the DocID plus
        ' ".TXT".
        TestSupport.OnUi(Sub() quick.DisplaySelectedFile(row))
        Assert.Equal(File.ReadAllBytes(path), Downloaded(docID & ".TXT"))

        TestSupport.OnUi(Sub()
                             quick.grdMain.GoToRow(row)
                             quick.tsbDelete.PerformClick()
                         End Sub)
        ' Delete only marks the attachment deleted; the stored row stays.
        Assert.Equal("Y", DataStore.Find("attachments", Function(r) r("DocID") = docID)("Deleted"))
        ' The superuser still sees it, marked deleted.
        Assert.Contains(docID & "|Y", QuickRows(quick))
        CloseForm(quick)
    End Sub

    <Fact>
    Public Sub ViewAttachments_SearchesDisplaysTheFileAsStored_AndUploadsAURL()
        ' The ready check waits until the file-type combo has its data source, which arrives after
        ' the form enables.
        Dim f As frmViewFiles = OpenDialog(Of frmViewFiles)(Sub() Main.mnuViewAttachments.PerformClick(), Function(x) x.cboFileType.DataSource IsNot Nothing)
        TestSupport.OnUi(Sub()
                             f.cboDocType.SelectedValue = "REQ"
                             f.txtKey.Text = "000102"
                             f.tsbSearch.PerformClick()
                         End Sub)
        ' JBUYER is an attachment superuser: the deleted attachment of 000102 is listed too.
        Assert.Equal({"000000101|N", "000000103|Y"}, ViewFilesRows(f))
        TestSupport.OnUi(Sub()
                             f.grdMain.GoToRow(0)
                             f.tsbDisplayFile.PerformClick()
                         End Sub)
        ' The displayed file is written out exactly as stored, byte for byte.
        Assert.Equal(StoredBytes("101"), Downloaded("000000101.PDF"))
        ' The PDF viewer is closed before going on.
        TestSupport.OnUi(Sub() f.pdfReader.Viewer.Close())

        ' A URL for a requisition that does not exist is refused; for one that does it is stored.
        Dim upload As frmUploadFile = OpenDialog(Of frmUploadFile)(Sub() f.tsbURL.PerformClick())
        ' BeginOnUi because the save is first refused in a message box.
        TestSupport.BeginOnUi(Sub()
                                  upload.cboDocType.SelectedValue = "REQ"
                                  upload.txtKey.Text = "000999"
                                  upload.txtURL.Text = "https://www.example.com/quotes/999"
                                  upload.txtDesc.Text = "Quote page"
                                  upload.tsbSave.PerformClick()
                              End Sub)
        Assert.Equal("Requisition 000999 was not found in district 001, year 2027.", AnswerMessageBox())
        TestSupport.BeginOnUi(Sub()
                                  ' The same upload form is saved again, with a requisition that
                                  ' exists.
                                  upload.txtKey.Text = "000105"
                                  upload.tsbSave.PerformClick()
                              End Sub)
        Assert.StartsWith("Attachment was added. DOC ID: ", AnswerMessageBox())
        WaitClosed(upload)
        Dim url As StoreRow = DataStore.Find("attachments", Function(r) r("Key") = "000105" AndAlso r("FileType") = "URL")
        ' The URL is kept as base64 of its ASCII text.
        Assert.Equal("https://www.example.com/quotes/999", Text.Encoding.ASCII.GetString(Convert.FromBase64String(url("Content"))))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub ViewAttachments_UndeletesThenDeletesAndDeletesForGood()
        Dim f As frmViewFiles = OpenDialog(Of frmViewFiles)(Sub() Main.mnuViewAttachments.PerformClick(), Function(x) x.cboFileType.DataSource IsNot Nothing)
        Dim search As Action = Sub()
                                   TestSupport.OnUi(Sub()
                                                        f.cboDocType.SelectedValue = "REQ"
                                                        f.txtKey.Text = "000102"
                                                        f.tsbSearch.PerformClick()
                                                        ' Each search selects row 1, which is 000000103
                                                        ' since the grid lists 000000101 first.
                                                        f.grdMain.GoToRow(1)
                                                    End Sub)
                               End Sub
        search()
        Assert.Equal("000000103|Y", ViewFilesRows(f)(1))
        ' Undelete clears the deleted flag in the store.
        TestSupport.OnUi(Sub() f.tsbUnDelete.PerformClick())
        Assert.Equal("N", DataStore.Find("attachments", Function(r) r("DocID") = "000000103")("Deleted"))

        search()
        Assert.Equal("000000103|N", ViewFilesRows(f)(1))
        TestSupport.OnUi(Sub() f.tsbDelete.PerformClick())
        Assert.Equal("Y", DataStore.Find("attachments", Function(r) r("DocID") = "000000103")("Deleted"))

        ' A deleted attachment is deleted for good once the superuser confirms it.
        search()
        ' On a row already marked deleted, Delete asks whether to delete for good, and the next
        ' line answers Yes.
        TestSupport.BeginOnUi(Sub() f.tsbDelete.PerformClick())
        Assert.Equal("Are you sure you want to permanently delete this attachment?", AnswerMessageBox(DialogResult.Yes))
        ' The grid drops from two rows to one once the row is deleted for good.
        TestSupport.WaitUntil(Function() f.grdMain.RowCount = 1, "the row leaves the grid")
        Assert.Null(DataStore.Find("attachments", Function(r) r("DocID") = "000000103"))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub ViewAttachments_ADeleteForGoodTheServerDoesNotAnswerIsReported_AndTheRowStays()
        ' 101 marked deleted: the superuser's delete is then the one for good, which takes the row off the grid.
        DataStore.Update("attachments", Function(r) r("DocID") = "000000101", Sub(r) r("Deleted") = "Y")
        ' Registered with Nothing, so requests with these codes get no answer. The message
        ' asserted below shows the permanent delete is one of them.
        AppServer.Register("GLPXCM", "14", "04", Nothing)
        Try
            Dim f As frmViewFiles = OpenDialog(Of frmViewFiles)(Sub() Main.mnuViewAttachments.PerformClick(), Function(x) x.cboFileType.DataSource IsNot Nothing)
            TestSupport.OnUi(Sub()
                                 f.cboDocType.SelectedValue = "REQ"
                                 f.txtKey.Text = "000102"
                                 f.tsbSearch.PerformClick()
                                 f.grdMain.GoToRow(0)
                             End Sub)
            Dim rows As List(Of String) = ViewFilesRows(f)
            Assert.Equal("000000101|Y", rows(0))
            TestSupport.BeginOnUi(Sub() f.tsbDelete.PerformClick())
            Assert.Equal("Are you sure you want to permanently delete this attachment?", AnswerMessageBox(DialogResult.Yes))
            Assert.Equal("The server did not respond.", AnswerMessageBox())
            TestSupport.WaitUntil(Function() f.Enabled AndAlso Not modGlobal._IsProcessing, "the delete ends")
            ' The rows read before the failed delete are unchanged.
            Assert.Equal(rows, ViewFilesRows(f))
            CloseForm(f)
        Finally
            AppServer.ClearRegistered()
            ' 101 is set back to not deleted, after the handler has been cleared.
            DataStore.Update("attachments", Function(r) r("DocID") = "000000101", Sub(r) r("Deleted") = "N")
        End Try
    End Sub

    <Fact>
    Public Sub QuickAttachments_ADeleteTheServerDoesNotAnswerIsReported_AndTheFileStays()
        ' The same unanswered registration applies here, to the quick view's delete.
        AppServer.Register("GLPXCM", "14", "04", Nothing)
        Try
            CheckQueueRow("000101")
            Dim quick As frmViewFilesQuick = OpenDialog(Of frmViewFilesQuick)(Sub()
                                                                                  Main.QueueRowSelected(False)
                                                                                  Main.cmnuAttachments2.PerformClick()
                                                                              End Sub)
            Assert.Contains("000000104|N", QuickRows(quick))
            ' The row index is looked up by its text, since the grid order is not fixed.
            Dim row As Integer = QuickRows(quick).IndexOf("000000104|N")
            TestSupport.BeginOnUi(Sub()
                                      quick.grdMain.GoToRow(row)
                                      quick.tsbDelete.PerformClick()
                                  End Sub)
            Assert.Equal("The server did not respond.", AnswerMessageBox())
            ' After the failure the quick view reads its attachments again, and the file must
            ' still be listed as not deleted.
            TestSupport.WaitUntil(Function() quick.Enabled AndAlso Not modGlobal._IsProcessing, "the quick view reads its attachments again")
            Assert.Contains("000000104|N", QuickRows(quick))
            CloseForm(quick)
        Finally
            AppServer.ClearRegistered()
        End Try
    End Sub

    <Fact>
    Public Sub Attachments_AFileWhoseHeaderHasNoRecordCountDownloadsWhole_InBothViewers()
        ' Three records of content; the server leaves the header's record count (86-95) blank.
        Dim content() As Byte = Text.Encoding.ASCII.GetBytes(New String("q"c, RouteHandlers.FileRecordSize * 2) & "end")
        ' Attachment 101 is copied as a template, then given a new ID, the TXT type and
        ' requisition 000101. The Finally block removes it.
        Dim doc As StoreRow = DataStore.Find("attachments", Function(r) r("DocID") = "000000101").Copy
        doc("DocID") = "000000190"
        doc("FileType") = "TXT"
        doc("Key") = "000101"
        doc("Content") = Convert.ToBase64String(content)
        DataStore.Add("attachments", doc)
        ' The normal handler builds the reply, and its header record is then altered before it is
        ' sent.
        AppServer.Register("GLPXCM", "14", "02", Sub(req, reply)
                                                     RouteHandlers.RetrieveAttachment(req, reply)
                                                     ' Substring(0, 85) keeps characters 1 to 85, the ten
                                                     ' spaces fill 86 to 95, and anything after 95 is
                                                     ' dropped.
                                                     reply.Messages(1).Info = reply.Messages(1).Info.Substring(0, 85) & Space(10)
                                                 End Sub)
        Dim downloadPath As String = Path.Combine(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser, "temp", "000000190.TXT")
        Try
            Dim f As frmViewFiles = OpenDialog(Of frmViewFiles)(Sub() Main.mnuViewAttachments.PerformClick(), Function(x) x.cboFileType.DataSource IsNot Nothing)
            TestSupport.OnUi(Sub()
                                 f.cboDocType.SelectedValue = "REQ"
                                 f.txtKey.Text = "000101"
                                 f.tsbSearch.PerformClick()
                             End Sub)
            Dim row As Integer = ViewFilesRows(f).IndexOf("000000190|N")
            TestSupport.OnUi(Sub()
                                 f.grdMain.GoToRow(row)
                                 f.tsbDisplayFile.PerformClick()
                             End Sub)
            Assert.Equal(content, Downloaded("000000190.TXT"))
            CloseForm(f)

            ' The first download is deleted so that the second check reads the quick view's own
            ' download, not the file left by frmViewFiles.
            File.Delete(downloadPath)
            CheckQueueRow("000101")
            Dim quick As frmViewFilesQuick = OpenDialog(Of frmViewFilesQuick)(Sub()
                                                                                  Main.QueueRowSelected(False)
                                                                                  Main.cmnuAttachments2.PerformClick()
                                                                              End Sub)
            row = QuickRows(quick).IndexOf("000000190|N")
            ' The quick view must also write out all three records of content.
            TestSupport.OnUi(Sub() quick.DisplaySelectedFile(row))
            Assert.Equal(content, Downloaded("000000190.TXT"))
            CloseForm(quick)
        Finally
            AppServer.ClearRegistered()
            DataStore.Delete("attachments", Function(r) r("DocID") = "000000190")
            ' The downloaded file is removed whether or not the test passed.
            File.Delete(downloadPath)
        End Try
    End Sub

    <Fact>
    Public Sub ChangeReference_RewritesAURLAttachment()
        ' The ready check waits until the stored URL has been read into the text box.
        Dim f As frmUploadFileChange = OpenDialog(Of frmUploadFileChange)(Sub() Call New frmUploadFileChange("01", "000000104", "REQ", "Supplier catalog page").ShowDialog(Main), Function(x) x.txtURL.Text <> "")
        Assert.Equal("https://www.example.com/catalog/classroom-supplies", TestSupport.OnUi(Function() f.txtURL.Text))
        TestSupport.OnUi(Sub()
                             f.txtURL.Text = "https://www.example.com/catalog/2027"
                             f.tsbSave.PerformClick()
                         End Sub)
        WaitClosed(f)
        Dim r As StoreRow = DataStore.Find("attachments", Function(x) x("DocID") = "000000104")
        Assert.Equal("https://www.example.com/catalog/2027", Text.Encoding.ASCII.GetString(Convert.FromBase64String(r("Content"))))
    End Sub

    <Fact>
    Public Sub TraditionalAttachments_ShowThePathAndCommentOfTheRequisition()
        ' The ready check waits until the requisition's path has been filled in.
        Dim f As frmAttachments = OpenDialog(Of frmAttachments)(Sub() Call New frmAttachments("01", "27", "000102", "000000").ShowDialog(Main), Function(x) x.txtReqPath.Text <> "")
        Assert.Equal("\\fileserver\purchasing\2027\000102\signed_quote.pdf", TestSupport.OnUi(Function() f.txtReqPath.Text))
        Assert.Equal("Signed quote from Evergreen Books (scanned)", TestSupport.OnUi(Function() f.txtReqComment.Lines(0)))
        ' For this requisition only the requisition's Open button is enabled; the PO's stays off.
        Assert.True(TestSupport.OnUi(Function() f.tsbOpenReq.Enabled))
        Assert.False(TestSupport.OnUi(Function() f.tsbOpenPO.Enabled))
        CloseForm(f)
    End Sub
#End Region

End Class
