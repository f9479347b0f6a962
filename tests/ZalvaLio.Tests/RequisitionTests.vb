' The requisition jobs, started as a user starts them: the main window's Inspect (queue row) and Copy
' Requisition, the inspect form (frmRQInspect: inspect, change and save, items, item preview, the
' Options actions and their dialogs), and the server rules they rest on (a saved requisition reads
' back the same, the numbers come from the district's counters, an action changes the stored status or
' route, budget balances and funds verification come from the accounts).

Imports System.Reflection
Imports TELTANORSystem.AppServer
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Public Class RequisitionTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _Program As ProgramFixture

    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
        ' Each test starts on the user's own queue of the current year.
        TestSupport.OnUi(Sub()
                             Main.tsbQueueMgt.PerformClick()
                             Main.tsbRefresh.PerformClick()
                         End Sub)
    End Sub

#Region "Helpers"
    Private ReadOnly Property Main As frmMain
        Get
            Return _Program.MainForm
        End Get
    End Property

    ''' <summary>Reads a private field of a form or object.</summary>
    Private Shared Function Field(Of T)(ByVal target As Object, ByVal name As String) As T
        Dim f As FieldInfo = target.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Return CType(f.GetValue(target), T)
    End Function

    ''' <summary>Calls a private method of a form or object.</summary>
    Private Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType.GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).
            First(Function(x) x.Name = name AndAlso x.GetParameters.Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    ''' <summary>
    ''' Waits for the program's message box, answers it and returns its text (the message boxes are
    ''' forms of their own under Mono).
    ''' </summary>
    Private Function AnswerMessageBox(Optional ByVal answer As DialogResult = DialogResult.OK) As String
        Dim box As Form = Nothing
        TestSupport.WaitUntil(Function()
                                  box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible)
                                  Return box IsNot Nothing
                              End Function, "a message box opens")
        Dim text As String = TestSupport.OnUi(Function()
                                                  Dim field As FieldInfo = box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                                  Return If(field Is Nothing, box.Text, CStr(field.GetValue(box)))
                                              End Function)
        ' The answer is given again until the box is gone: one given before its modal loop has
        ' started is reset by the loop.
        TestSupport.WaitUntil(Function()
                                  If box.Visible Then box.DialogResult = answer
                                  Return Not box.Visible
                              End Function, "the message box """ & text & """ closes")
        Return text
    End Function

    Private Shared Function Header(ByVal prNo As String, Optional ByVal year As String = "27") As StoreRow
        Return DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", year, "PrNo", prNo)
    End Function

    Private Shared Function RouteStatus(ByVal prNo As String) As String
        Return String.Join(",", DataStore.FindAll("route", "District", "01", "Year", "27", "PrNo", prNo).
                                    OrderBy(Function(r) r("Series").Trim & r("Seq").Trim & r("Suffix").Trim).Select(Function(r) r("Queue").Trim & ":" & r("Status").Trim))
    End Function

    Private Function QueueReqs() As List(Of String)
        Return TestSupport.OnUi(Function() Enumerable.Range(0, Main.grdQueueResults.RowCount).
                                               Select(Function(i) CStr(Main.grdQueueResults.GetCellValue(2, i)).Trim).ToList)
    End Function

    ''' <summary>
    ''' Opens the inspect form on the queue row of the requisition as Inspect does (the row checked,
    ''' then Inspect); returns the form once it shows the requisition and the dialog's end.
    ''' </summary>
    Private Function OpenFromQueue(ByVal prNo As String, ByRef showing As IAsyncResult) As frmRQInspect
        TestSupport.OnUi(Sub()
                             Dim grid = Main.grdQueueResults
                             For i As Integer = 0 To grid.RowCount - 1
                                 grid.SetCellValue(0, i, CStr(grid.GetCellValue(2, i)).Trim = prNo)
                             Next
                             grid.EndEdit()
                         End Sub)
        showing = TestSupport.BeginOnUi(Sub() Main.tsbInspect.PerformClick())
        Dim form As frmRQInspect = TestSupport.WaitForForm(Of frmRQInspect)()
        TestSupport.WaitUntil(Function() form.txtReqNum.Text.Trim = prNo AndAlso Not modGlobal._IsProcessing AndAlso form.Enabled,
                              "the inspect form shows requisition " & prNo)
        Return form
    End Function

    ''' <summary>Closes the inspect form and waits for the Inspect that opened it to end.</summary>
    Private Sub CloseInspect(ByVal form As frmRQInspect, ByVal showing As IAsyncResult)
        ' Closing validates the fields, and under Mono every field's validation runs: the vendor's
        ' reloads its addresses, which marks the form changed; the question is answered No.
        ' (A requisition deleted meanwhile has no vendor: its check says so.)
        TestSupport.BeginOnUi(Sub() form.Close())
        Do
            TestSupport.WaitUntil(Function() showing.IsCompleted OrElse Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible),
                                  "the inspect form closes or asks")
            If showing.IsCompleted Then Exit Do
            Dim text As String = AnswerMessageBox(DialogResult.No)
            Assert.True(text.StartsWith("You have unsaved changes") OrElse text.StartsWith("Vendor 000000"), text)
        Loop
        TestSupport.EndOnUi(showing)
    End Sub
#End Region

#Region "Inspect, change and save"
    <Fact>
    Public Sub InspectShowsTheStoredRequisitionWithItsVendorAccountsBudgetBalanceAndItems()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromQueue("000101", showing)
        TestSupport.OnUi(Sub()
                             Assert.Equal("Classroom supplies grades 1-3", form.txtDescription.Text.Trim)
                             Assert.Equal("000101", form.txtVendor.Text.Trim)
                             Assert.Contains("1200 Industrial Way", form.txtVenAddress.Text)
                             Assert.Equal("Destination - freight prepaid", form.txtFOB.Text.Trim)
                             Assert.Equal(1, form.grdMain.RowCount)
                             ' 25,000.00 - 4,200.00 - 6,150.25 in account.tsv
                             Assert.Equal("14,649.75", CStr(form.grdMain.GetCellValue(4, 0)).Trim)
                             Dim req As Requisition = Field(Of Requisition)(form, "CurrentReq")
                             Assert.Equal(2, req.ItemCount)
                             Assert.Equal("Crayons, 24 colors, classroom pack", req.ItemDescription(0).Trim)
                         End Sub)
        CloseInspect(form, showing)
    End Sub

    <Fact>
    Public Sub ChangeAndSaveStoreTheRequisitionWhichReadsBackTheSame()
        Dim before As String = ReqHandlers.RequisitionSegments(New ReqHandlers.ReqKey("01", "27", "000102"), "QDBI")
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromQueue("000102", showing)
        TestSupport.OnUi(Sub()
                             form.tsbChange.PerformClick()
                             Assert.Equal(DATA_FORM_MODE.CHANGE_MODE, form.Mode)
                             form.txtDescription.Text = "Reading books grades 2 and 3"
                             form.txtMisc.Text = "Spring adoption"
                             form.tsbSave.PerformClick()
                         End Sub)
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso form.Enabled, "the save ends")
        CloseInspect(form, showing)

        Dim h As StoreRow = Header("000102")
        Assert.Equal("Reading books grades 2 and 3", h("BoardDesc").Trim)
        Assert.Equal("Spring adoption", DataStore.Find("po_req_addtl", "GlplRefYear", "27", "GlplNo", "000102")("GlplMisc").Trim)
        ' Only what was changed differs: the same segments, the same items, accounts and route.
        Dim after As String = ReqHandlers.RequisitionSegments(New ReqHandlers.ReqKey("01", "27", "000102"), "QDBI")
        Dim kinds = Function(block As String) String.Join(",", ReqHandlers.ParseSegments(block).Select(Function(s) s.Key))
        Assert.Equal(kinds(before), kinds(after))
        Assert.Equal("1728.6", DataStore.Find("d_req_enc", "RqeYear", "27", "RqeNo", "000102")("RqeAmount").Trim)
        Assert.Equal("PURCH", h("QueueCode").Trim)
        Assert.Contains("000102", QueueReqs())

        ' The program reads it back the same (05/03).
        Dim again As New Requisition
        TestSupport.OnUi(Sub() again.RequisitionRecord("01", "27", "000102"))
        Assert.Equal("Reading books grades 2 and 3", again.BoardDescription.Trim)
        Assert.Equal("Spring adoption", again.MiscText.Trim)
        Assert.Equal(1, again.ItemCount)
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

        TestSupport.OnUi(Sub()
                             copy.txtReqNum.Text = "000105"
                             copy.tsbProcess.PerformClick()
                         End Sub)
        TestSupport.BeginOnUi(Sub() copy.tsbSave.PerformClick())
        Dim added As String = AnswerMessageBox()
        TestSupport.EndOnUi(copying)

        ' "Requisition Number nnnnnn and PO Number nnnnnn have been added."
        Dim prNo As String = Mid(added, 20, 6)
        Assert.StartsWith("Requisition Number ", added)
        ' The number is the district's counter REQ's, taken as the add stored it.
        Assert.Equal(CInt(prNo), DataStore.Find("counters", "District", "01", "Counter", "REQ").Int("Value"))
        Dim h As StoreRow = Header(prNo)
        Assert.Equal("000105", h("CreatedFromReqNo").Trim)
        Assert.Equal("Football helmets and pads", h("BoardDesc").Trim)
        Assert.Equal(2, DataStore.FindAll("po_req_item", "RefYear", "27", "PrNo", prNo).Count)
        ' A purchasing user's copy carries its accounts on its PO: one line of the copied amount.
        Dim poNo As String = h("PoNo").Trim
        Dim lines = DataStore.FindAll("po_detail", "PohxYear", "27", "PohxNo", poNo)
        Assert.Equal(1, lines.Count)
        Assert.Equal("024300007400", lines(0)("PodxAtAcctclass").Trim)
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
                             dialog.cboAutoNum.SelectedValue = "N"
                             dialog.txtPONumber.Text = "000501"
                         End Sub)
        TestSupport.BeginOnUi(Sub() dialog.btnOK.PerformClick())
        Assert.StartsWith("Error: Manually selected PO Number is already in use", AnswerMessageBox())
        ' The number dialog comes again; this time the district numbers the PO.
        TestSupport.WaitUntil(Function() Application.OpenForms.OfType(Of frmAssignPONum).Any(Function(f) f.Visible AndAlso f IsNot dialog), "the PO number dialog shows again")
        dialog = Application.OpenForms.OfType(Of frmAssignPONum).First(Function(f) f.Visible)
        TestSupport.BeginOnUi(Sub()
                                  dialog.cboAutoNum.SelectedValue = "Y"
                                  dialog.btnOK.PerformClick()
                              End Sub)
        Dim assigned As String = AnswerMessageBox()
        TestSupport.EndOnUi(assigning)
        CloseInspect(form, showing)

        Dim poNo As String = Mid(assigned, 11, 6)
        Assert.Equal("PO Number " & poNo & " was assigned.", assigned)
        Dim h As StoreRow = Header("000110")
        Assert.Equal(poNo, h("PoNo").Trim)
        Assert.Equal("R", h("RemoteReqStatus").Trim)
        Assert.Equal("", h("QueueCode").Trim)
        Assert.Equal("PRINC2:A,PURCH:A,PRINC2:A", RouteStatus("000110"))
        Assert.Equal("000110", DataStore.Find("po_header", "PohxYear", "27", "PohxNo", poNo)("PohxReqNo").Trim)
    End Sub

    <Fact>
    Public Sub CancelMarksTheRequisitionCancelledAndTakesItOffItsRoute()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromQueue("000104", showing)
        Dim cancelling As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuCancelReq.PerformClick())
        Assert.Equal("Do you want to cancel the requistion?", AnswerMessageBox(DialogResult.Yes))
        Assert.Equal("Cancel Requisition Successful.", AnswerMessageBox())
        TestSupport.EndOnUi(cancelling)
        TestSupport.EndOnUi(showing)

        Assert.Equal("X", Header("000104")("RemoteReqStatus").Trim)
        Assert.Equal("", Header("000104")("QueueCode").Trim)
        Assert.Equal("BUYREV:X,PURCH:X", RouteStatus("000104"))
        TestSupport.OnUi(Sub() Main.tsbRefresh.PerformClick())
        Assert.DoesNotContain("000104", QueueReqs())
    End Sub

    <Fact>
    Public Sub TransferBackToRemoteStartsTheRouteOver()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromQueue("000101", showing)
        Dim transferring As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuTransferBack.PerformClick())
        Assert.Equal("Do you want to transfer the requistion back to remote?", AnswerMessageBox(DialogResult.Yes))
        TestSupport.EndOnUi(transferring)
        CloseInspect(form, showing)

        Assert.Equal("PRINC1:W,BUDGET:P,PURCH:P", RouteStatus("000101"))
        Assert.Equal("PRINC1", Header("000101")("QueueCode").Trim)
    End Sub

    <Fact>
    Public Sub InspectFlagsShowsTheRecordedBudgetActionAndSaysWhenNoneIs()
        Dim req As New Requisition
        TestSupport.OnUi(Sub()
                             req.RequisitionRecord("01", "27", "000103")
                             req.InspectBoardBudgetPurchasing()
                         End Sub)
        Assert.False(req.BudgetHasMessage)
        Assert.Equal("A", req.BudgetActionFlag)
        Assert.Equal("Technology bond funds", req.BudgetActionReason.Trim)
        Assert.Equal(#9/3/2026#, req.BudgetActionDate)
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
        Assert.Equal({"0001"}, DataStore.FindAll("po_req_item", "RefYear", "27", "PrNo", "000105").Select(Function(r) r("LineNo").Trim).ToArray)
        Assert.Empty(DataStore.FindAll("po_req_desc", "RefYear", "27", "PrNo", "000105").Where(Function(r) r.Int("LineNo") = 2))

        ' Its last item can't go alone; the whole requisition can.
        deleting = TestSupport.BeginOnUi(Sub() form.mnuDeleteReq.PerformClick())
        dialog = TestSupport.WaitForForm(Of frmRQDelete)()
        TestSupport.BeginOnUi(Sub()
                                  dialog.cboItem.SelectedValue = "1"
                                  dialog.btnOK.PerformClick()
                              End Sub)
        Assert.Equal("Item 01 is the only item of requisition 000105; delete the requisition.", AnswerMessageBox())
        TestSupport.WaitUntil(Function() dialog.Enabled, "the delete dialog is enabled again")
        TestSupport.BeginOnUi(Sub()
                                  dialog.cboItem.SelectedValue = "All"
                                  dialog.btnOK.PerformClick()
                              End Sub)
        Assert.Equal("Delete Requisition Successful.", AnswerMessageBox())
        TestSupport.EndOnUi(deleting)
        CloseInspect(form, showing)

        Assert.Null(Header("000105"))
        Assert.Empty(DataStore.FindAll("po_req_item", "RefYear", "27", "PrNo", "000105"))
        Assert.Empty(DataStore.FindAll("route", "Year", "27", "PrNo", "000105"))
    End Sub
#End Region

#Region "Rules"
    <Fact>
    Public Sub TheRequisitionNumberIsFreeOnlyWhenNoRequisitionHasIt()
        Dim req As New Requisition
        Assert.True(TestSupport.OnUi(Function() req.RQNumberExist("01", "27", "000101", "000000")))
        Assert.False(TestSupport.OnUi(Function() req.RQNumberExist("01", "27", "000999", "000000")))
    End Sub

    <Fact>
    Public Sub TheBudgetBalanceOfAnAccountIsItsBudgetLessWhatIsEncumberedAndSpent()
        Dim req As New Requisition
        Dim balances As Requisition.BudgetBalLayout() = TestSupport.OnUi(
            Function()
                req.RequisitionRecord("01", "27", "000103")
                Return req.GetBudgetBalance({"024300007400", "099999999999"})
            End Function)
        Assert.True(balances(0).BudgetFound)
        Assert.Equal("7,700.00", balances(0).BudgetAmt)
        Assert.False(balances(1).BudgetFound)
    End Sub

    <Fact>
    Public Sub FundsVerificationTellsWhetherTheAccountOrItsSummaryCoverTheAmount()
        Dim req As New Requisition
        Dim status = Function(amount As String, account As String) TestSupport.OnUi(
            Function()
                req.RequisitionRecord("01", "27", "000103")
                Return req.FundsVerification(amount, account)
            End Function)
        ' 024300007400 has 7,700.00 left; its fund and object (02-4300) no more.
        Assert.Equal("OK", status("7700.00", "024300007400"))
        ' 014100001100 has 14,649.75 left, the 01-4100 summary 31,829.65 (with 014100002100).
        Assert.Equal("SE", status("20000.00", "014100001100"))
        Assert.Equal("BW", status("40000.00", "014100001100"))
        ' An inactive account is locked.
        Assert.Equal("LE", status("10.00", "014210002100"))
    End Sub

    <Fact>
    Public Sub ARequisitionOnAPrintedPOCannotBeChanged()
        Dim req As New Requisition
        Dim updatable As Boolean = TestSupport.OnUi(Function()
                                                        req.RequisitionRecord("01", "27", "000106")
                                                        Return req.IsUpdatable(False)
                                                    End Function)
        Assert.False(updatable)
        Assert.Equal("Requisition 000106 is on printed PO 000501; change it with a change order.", req.CheckUpdateError)
    End Sub

    <Fact>
    Public Sub RequisitionsCannotBeAddedInAYearClosedToAdds()
        Dim req As New Requisition
        Assert.True(TestSupport.OnUi(Function() req.CanAddRequisition(False)))
        ' The district closes its year to adds (diyrpoxd.AddEnabled).
        DataStore.Update("diyrpoxd", Function(r) r("District").Trim = "01" AndAlso r("Year").Trim = "27", Sub(r) r("AddEnabled") = "N")
        Try
            Assert.False(TestSupport.OnUi(Function() req.CanAddRequisition(False)))
            Assert.Equal("Requisitions may not be added in fiscal year 27.", req.CheckAddError)
        Finally
            DataStore.Update("diyrpoxd", Function(r) r("District").Trim = "01" AndAlso r("Year").Trim = "27", Sub(r) r("AddEnabled") = "Y")
        End Try
    End Sub
#End Region

End Class
