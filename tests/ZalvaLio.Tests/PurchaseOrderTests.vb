' The purchase-order jobs, started as a user starts them: the main window's PO screen and its inspect
' form (frmPOInspect: inspect, change, extend, accounts, delete, override, PDFs, synchronization), the
' assignment of POs (frmAssignPONote, frmAssignMultiPO), the list of approved POs and the forms to
' vendor; then the rules of the PO server handlers (Handlers.PO.vb) they rest on.

Imports System.Reflection
Imports TELTANORSystem.AppServer
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

''' <summary>
''' The tests share one ProgramFixture and one DataStore through IClassFixture. A test either
''' restores the rows it changes in Finally or works on PO numbers no other test uses, such as
''' 000610 and 000620.
''' </summary>
Public Class PurchaseOrderTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _Program As ProgramFixture

    ''' <summary>
    ''' Unlike MainWindowTests, no window state is reset here. Each helper waits for the main window
    ''' to be idle before it drives it.
    ''' </summary>
    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
    End Sub

#Region "Helpers"
    Private ReadOnly Property Main As frmMain
        Get
            Return _Program.MainForm
        End Get
    End Property

    ''' <summary>Waits until no request is out and the form (if given) is enabled again.</summary>
    Private Sub WaitIdle(Optional ByVal f As Form = Nothing)
        ' Checks both the global request flag and the form's Enabled state. Without a form, only
        ' the flag counts.
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso (f Is Nothing OrElse f.Enabled), "the program is idle")
    End Sub

    ''' <summary>Waits until the main window is back from its command (its wait cursor) with no dialog open.</summary>
    Private Sub WaitMainIdle()
        ' Also waits until no form other than the main window is visible. A dialog left open by an
        ' earlier test therefore makes this time out instead of letting the next click land
        ' beneath it.
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso Main.Cursor IsNot Cursors.WaitCursor AndAlso
                                  Not Application.OpenForms.Cast(Of Form).Any(Function(x) x.Visible AndAlso Not TypeOf x Is frmMain), "the main window is idle")
    End Sub

    ''' <summary>The PO screen of the main window listing every PO, with the row of the PO current.</summary>
    Private Sub SelectPO(ByVal poNo As String, Optional ByVal year As String = "27")
        WaitMainIdle()
        TestSupport.OnUi(Sub()
                             Main.tsbPurchaseOrder.PerformClick()
                             Main.TeltanorPurchaseOrderLayout1.txtPOFrom.Text = "000001"
                             Main.TeltanorPurchaseOrderLayout1.txtPOTo.Text = "999999"
                             ' The private LoadSearch is run through reflection, with the range
                             ' 000001–999999 so every PO is listed.
                             Invoke(Main, "LoadSearch")
                         End Sub)
        Dim found As Boolean = TestSupport.OnUi(
            Function()
                ' Moves the current row with GoToRow, because POGridSelectedPO and POSelectedFY
                ' read the current row. The loop stops on the match so that row stays current. The
                ' year matters because the same number can be listed for two years.
                For i As Integer = 0 To Main.grdPOResults.RowCount - 1
                    Main.grdPOResults.GoToRow(i)
                    If Main.POGridSelectedPO.Trim = poNo AndAlso Main.POSelectedFY.Trim = year Then Return True
                Next
                Return False
            End Function)
        Assert.True(found, "PO " & poNo & "/" & year & " is listed on the PO screen")
    End Sub

    ''' <summary>Opens the inspect form on the PO the way a double-click on its row does; returns it once it shows the PO.</summary>
    Private Function OpenInspect(ByVal poNo As String, Optional ByVal year As String = "27") As frmPOInspect
        SelectPO(poNo, year)
        ' Calls the grid's double-click handler directly with a left-button, two-click event.
        ' BeginOnUi is used because the handler shows frmPOInspect modally.
        TestSupport.BeginOnUi(Sub() Invoke(Main, "grdPOResults_MouseDoubleClick", Main.grdPOResults, New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0)))
        Dim f As frmPOInspect = TestSupport.WaitForForm(Of frmPOInspect)()
        ' The number check makes sure the form shows this PO and not a row loaded earlier.
        TestSupport.WaitUntil(Function() f.Enabled AndAlso f.txtPONumber.Text.Trim = poNo AndAlso Not modGlobal._IsProcessing, "the inspect form shows PO " & poNo)
        Return f
    End Function

    ''' <summary>
    ''' Closes the form and whatever the test left open above it (dialogs, message boxes), topmost
    ''' first, answering No to an unsaved-changes prompt. A failure here does not hide the test's own.
    ''' </summary>
    Private Sub CloseForm(ByVal f As Form)
        Try
            TestSupport.WaitUntil(Function()
                                      ' Application.OpenForms lists forms in the order they
                                      ' opened, so Last is the most recent visible one, the one on
                                      ' top.
                                      Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso Not TypeOf x Is frmMain).ToList
                                      If Not open.Contains(f) Then Return True
                                      Dim top As Form = open.Last
                                      If top.GetType.Name = "MessageBoxForm" Then
                                          ' Setting DialogResult ends the message box's modal
                                          ' loop. No declines saving changes.
                                          top.DialogResult = DialogResult.No
                                      Else
                                          ' Other forms are closed through BeginInvoke on their
                                          ' own thread. One form is closed per poll until f is no
                                          ' longer visible.
                                          top.BeginInvoke(New Action(Sub() top.Close()))
                                      End If
                                      Return False
                                  End Function, "the " & f.GetType.Name & " closes")
        Catch ex As TimeoutException
        End Try
    End Sub

    ''' <summary>
    ''' PO headers are keyed by district "01", year (the current year "27" unless given) and PO
    ''' number. POLines uses the same key on po_detail.
    ''' </summary>
    Private Shared Function POHeader(ByVal poNo As String, Optional ByVal year As String = "27") As StoreRow
        Return DataStore.Find("po_header", "PohxDist", "01", "PohxYear", year, "PohxNo", poNo)
    End Function

    Private Shared Function POLines(ByVal poNo As String, Optional ByVal year As String = "27") As List(Of StoreRow)
        Return DataStore.FindAll("po_detail", "PohxDist", "01", "PohxYear", year, "PohxNo", poNo)
    End Function

    Private Shared Function Encumbered(ByVal account As String) As Decimal
        ' Always reads the account's encumbered amount for year "27", the year every encumbrance
        ' test uses.
        Return DataStore.Find("account", "District", "01", "Year", "27", "Account", account).Dec("Encumbered")
    End Function

    ''' <summary>In Assign POs, ticks the requisition's row only and assigns (on the UI thread).</summary>
    Private Sub AssignOnly(ByVal f As frmAssignMultiPO, ByVal prNo As String)
        ' Must run on the UI thread. Column 0 is the tick box and column 1 the requisition number,
        ' and every other row is cleared.
        For i As Integer = 0 To f.grdMain.RowCount - 1
            f.grdMain.SetCellValue(0, i, CStr(f.grdMain.GetCellValue(1, i)).Trim = prNo)
        Next
        f.tsbAssignPO.PerformClick()
    End Sub

    ''' <summary>Checks the queue row of the requisition (and clears the others) and makes it current.</summary>
    Private Sub CheckQueueRow(ByVal prNo As String)
        WaitMainIdle()
        TestSupport.OnUi(Sub()
                             ' Switches to the queue screen first, because the last test may have
                             ' left the PO screen showing.
                             Main.tsbQueueMgt.PerformClick()
                             Dim grid = Main.grdQueueResults
                             For i As Integer = 0 To grid.RowCount - 1
                                 grid.SetCellValue(0, i, CStr(grid.GetCellValue(2, i)).Trim = prNo)
                                 ' Also makes the matching row current, because QueueSelectedReq
                                 ' reads the current row, not the checked one.
                                 If CStr(grid.GetCellValue(2, i)).Trim = prNo Then grid.GoToRow(i)
                             Next
                             grid.EndEdit()
                         End Sub)
        Assert.Equal(prNo, TestSupport.OnUi(Function() Main.QueueSelectedReq.Trim))
    End Sub

    ''' <summary>A PO the tests may change or delete: added through PurchaseOrder (04/09 "A") with its number.</summary>
    Private Function AddPO(ByVal poNo As String, ByVal account As String, ByVal amount As Double) As PurchaseOrder
        ' Built on the UI thread with fixed header values and one account line. The PurchaseOrder
        ' is returned so the caller can check AddSuccessful.
        Return TestSupport.OnUi(Function()
                                    Dim po As New PurchaseOrder()
                                    po.Description = "Test order " & poNo
                                    po.PODate = #9/1/2026#
                                    po.ApprovedFlag = "Y"
                                    po.Vendor = "000101"
                                    po.VendorAddrNumber = "00"
                                    po.Type = "01"
                                    Dim line As New PO_DETAIL("Initialize")
                                    line.PodxAtAcctclass = account
                                    line.PodxAtAmt = CDec(amount)
                                    po.AddPurchaseOrder("01", "27", poNo, False, New PO_DETAIL() {line})
                                    Return po
                                End Function)
    End Function
#End Region

#Region "Jobs"
    <Fact>
    Public Sub InspectShowsThePOItsRequisitionShipToAndAccountsAndMovesToTheNext()
        Dim f As frmPOInspect = OpenInspect("000501")
        Try
            TestSupport.OnUi(Sub()
                                 Assert.Equal("Printing of student handbooks", f.txtDescription.Text.Trim)
                                 Assert.Equal("000499", f.txtVendor.Text.Trim)
                                 Assert.StartsWith("Harbor Printing Company", f.txtVenAddress.Text)
                                 Assert.Equal("000106", f.txtReqNum.Text.Trim)
                                 Assert.StartsWith("Lincoln Elementary School", f.txtShipToAddress.Text)
                                 Assert.Equal(1, f.grdMain.RowCount)
                                 Assert.Equal("01-5800-001-100", CStr(f.grdMain.GetCellValue(2, 0)).Trim)
                                 ' Amounts are shown formatted with a thousands separator and two
                                 ' decimals.
                                 Assert.Equal("2,820.00", CStr(f.grdMain.GetCellValue(3, 0)).Trim)
                                 ' The PO and change-order forms of the PO (08/01 P and C) are offered.
                                 Assert.Equal(2, f.tsmPDFMenu.DropDownItems.Count)
                                 ' The PO has a note, its payments none (06/01 flags: the menu items in bold).
                                 Assert.True(f.MnuPONote.Font.Bold, "PO Notes is bold")
                                 Assert.False(f.MnuPMNote.Font.Bold, "Payment Notes is not bold")
                                 f.tsbPOQuickView.PerformClick()
                             End Sub)
            ' The quick view (05/02) of the PO and its requisition.
            Dim text As String = QuickViewText()
            Assert.Contains("PO: 000501", text)
            Assert.Contains("Req: 000106", text)
            TestSupport.OnUi(Sub()
                                 ' Next is only enabled while there is a row after the current one
                                 ' on the PO screen.
                                 Assert.True(f.mnuNext.Enabled, "Next is offered on a PO in the middle of the list")
                                 f.mnuNext.PerformClick()
                             End Sub)
            ' Next reads the following PO from the server, so the test waits before asserting.
            WaitIdle(f)
            ' The next row is the prior year's 000502, whose requisition ships to another site.
            TestSupport.OnUi(Sub()
                                 Assert.Equal("000502", f.txtPONumber.Text.Trim)
                                 Assert.Equal("000112", f.txtReqNum.Text.Trim)
                                 Assert.StartsWith("Washington Elementary School", f.txtShipToAddress.Text)
                                 Assert.StartsWith("Cardinal Science Labs - East", f.txtAltAddress.Text)
                                 Assert.False(f.MnuPONote.Font.Bold, "PO Notes is not bold on a PO without notes")
                             End Sub)
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub ChangeSavesThePOHeaderAndAnEmptyVendorIsRefused()
        Dim f As frmPOInspect = OpenInspect("000480", "26")
        Try
            TestSupport.OnUi(Sub()
                                 f.tsbChange.PerformClick()
                                 Assert.True(f.tsbSave.Enabled, "Save is offered in change mode")
                                 f.txtVendor.Text = ""
                             End Sub)
            ' Started without waiting, because the refusal is shown in a modal message box.
            Dim saving As IAsyncResult = TestSupport.BeginOnUi(Sub() f.tsbSave.PerformClick())
            Assert.Equal("A vendor must be entered.", AnswerMessageBox())
            ' After the refusal the form stays in change mode, so the same form can be saved
            ' again.
            TestSupport.EndOnUi(saving)
            TestSupport.OnUi(Sub()
                                 f.txtVendor.Text = "000204"
                                 f.txtDescription.Text = "Custodial supplies - spring B"
                                 f.tsbSave.PerformClick()
                             End Sub)
            WaitIdle(f)
            Dim row As StoreRow = POHeader("000480", "26")
            Assert.Equal("Custodial supplies - spring B", row("PohxDesc"))
            ' The save stamps the header's audit id with the signed-in test user.
            Assert.Equal("JBUYER", row("PohxAuditId"))
            Assert.Equal("Custodial supplies - spring B", TestSupport.OnUi(Function() f.txtDescription.Text.Trim))
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub ExtendAddsChangesAndDeletesAccountLines()
        Dim f As frmPOInspect = OpenInspect("000504")
        Try
            ' Read before the change, so the encumbrance increase can be compared exactly.
            Dim before As Decimal = Encumbered("015600009300")
            TestSupport.OnUi(Sub() f.tsbExtend.PerformClick())

            ' Add Account: an inactive account is refused, a valid one is stored and encumbered.
            Dim adding As IAsyncResult = TestSupport.BeginOnUi(Sub() f.tsbAddAccount.PerformClick())
            Dim dlg As frmPOAccount = TestSupport.WaitForForm(Of frmPOAccount)()
            TestSupport.OnUi(Sub()
                                 ' ClipText sets the account without the mask's separators. This
                                 ' first account is inactive and is refused.
                                 dlg.acctAccount.ClipText = "014210002100"
                                 dlg.txtAmount.Text = "300"
                             End Sub)
            ' Kept separately because the refused OK returns while the account dialog stays open.
            ' The second OK below ends adding.
            Dim ok As IAsyncResult = TestSupport.BeginOnUi(Sub() dlg.btnOK.PerformClick())
            Assert.Contains("is inactive", AnswerMessageBox())
            TestSupport.EndOnUi(ok)
            TestSupport.OnUi(Sub() dlg.acctAccount.ClipText = "015600009300")
            TestSupport.BeginOnUi(Sub() dlg.btnOK.PerformClick())
            TestSupport.EndOnUi(adding)
            Dim added As StoreRow = POLines("000504").Single(Function(x) x("PodxAtAcctclass") = "015600009300")
            Assert.Equal(300D, added.Dec("PodxAtAmt"))
            ' The new line adds exactly its 300 to the account's encumbrance.
            Assert.Equal(before + 300D, Encumbered("015600009300"))
            Assert.Equal(3, TestSupport.OnUi(Function() f.grdMain.RowCount))
            ' The symbols are stripped because the currency sign depends on the culture the
            ' program runs under.
            Assert.Equal("2,300.00", TestSupport.OnUi(Function() Main.PurchaseOrderUpdateAmount.Replace("¤", "").Replace("$", "").Trim))

            ' Change Account on the first line: the amount is stored.
            TestSupport.OnUi(Sub() f.grdMain.GoToRow(0))
            Dim changing As IAsyncResult = TestSupport.BeginOnUi(Sub() f.tsbChangeAccount.PerformClick())
            dlg = TestSupport.WaitForForm(Of frmPOAccount)()
            TestSupport.OnUi(Sub() dlg.txtAmount.Text = "1100")
            TestSupport.BeginOnUi(Sub() dlg.btnOK.PerformClick())
            TestSupport.EndOnUi(changing)
            ' The first row is line "0001". Its stored amount is replaced by the 1100 typed.
            Assert.Equal(1100D, POLines("000504").Single(Function(x) x("PodxAtLine") = "0001").Dec("PodxAtAmt"))

            ' Delete Row (change mode) on the second line, confirmed.
            TestSupport.OnUi(Sub()
                                 ' Back to inspect and then into change mode, because Delete Row
                                 ' is a change-mode command.
                                 f.tsbInspect.PerformClick()
                                 f.tsbChange.PerformClick()
                                 f.grdMain.GoToRow(1)
                             End Sub)
            Dim deleting As IAsyncResult = TestSupport.BeginOnUi(Sub() f.tsbDeleteRow.PerformClick())
            Assert.Equal("Are you sure you want to delete the selected account?", AnswerMessageBox())
            TestSupport.EndOnUi(deleting)
            ' Only line "0002" goes. The remaining lines keep their numbers and are not
            ' renumbered.
            Assert.Equal(New String() {"0001", "0003"}, POLines("000504").Select(Function(x) x("PodxAtLine")).OrderBy(Function(x) x).ToArray)
            Assert.Equal(2, TestSupport.OnUi(Function() f.grdMain.RowCount))
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub DeletePORemovesItsLinesItsEncumbranceAndItsRow()
        Dim before As Decimal = Encumbered("014300009300")
        ' The PO is added first so its deletion cannot touch data other tests read. Adding it
        ' encumbers its 410.
        Assert.True(AddPO("000610", "014300009300", 410.0).AddSuccessful)
        Assert.Equal(before + 410D, Encumbered("014300009300"))
        Dim f As frmPOInspect = OpenInspect("000610")
        Try
            Dim rows As Integer = TestSupport.OnUi(Function() Main.grdPOResults.RowCount)
            ' Delete PO is used from change mode.
            TestSupport.OnUi(Sub() f.tsbChange.PerformClick())
            Dim deleting As IAsyncResult = TestSupport.BeginOnUi(Sub() f.tsbDeletePO.PerformClick())
            Assert.Equal("Are you sure you want to delete this Purchase Order?", AnswerMessageBox())
            TestSupport.EndOnUi(deleting)
            Assert.Null(POHeader("000610"))
            Assert.Empty(POLines("000610"))
            ' Deleting the PO takes its 410 off the account again, so the encumbrance returns to
            ' its value before the add.
            Assert.Equal(before, Encumbered("014300009300"))
            ' The deleted PO's row is also removed from the main window's PO grid.
            Assert.Equal(rows - 1, TestSupport.OnUi(Function() Main.grdPOResults.RowCount))
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub OverridePasswordTakesTheDistrictPasswordOnly()
        Dim f As frmPOInspect = OpenInspect("000503")
        Try
            TestSupport.OnUi(Sub() f.tsbChange.PerformClick())
            ' The lower-case attempt is refused with a message. The exact password then sets
            ' override mode, so the order matters.
            For Each typed As String In New String() {"ovrd2027", "OVRD2027"}
                ' The menu's click handler is called directly through reflection. BeginOnUi is
                ' used because the password dialog is modal.
                Dim asking As IAsyncResult = TestSupport.BeginOnUi(Sub() Invoke(f, "mnuOverridePassword_Click", f.mnuOverridePassword, EventArgs.Empty))
                Dim dlg As frmOverridePassword = TestSupport.WaitForForm(Of frmOverridePassword)()
                TestSupport.OnUi(Sub()
                                     dlg.txtPassword.Text = typed
                                     dlg.btnOK.PerformClick()
                                 End Sub)
                ' The password is compared exactly: the lower-case one is refused.
                If typed = "ovrd2027" Then Assert.Equal("Incorrect override password", AnswerMessageBox())
                TestSupport.EndOnUi(asking)
            Next
            ' _booOverrideMode is a private field of the inspect form, read through reflection.
            Assert.True(TestSupport.OnUi(Function() Field(Of Boolean)(f, "_booOverrideMode")), "override mode is on ")
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub SynchronizeLinksThePOToACopyOfThePriorYearsRequisitionAndRemoveUndoesIt()
        Dim f As frmPOInspect = OpenInspect("000502")
        Try
            ' Synchronize is only offered while the PO has no requisition. After the copy, Remove
            ' Synchronization is offered instead.
            Assert.True(TestSupport.OnUi(Function() f.mnuPOCopy.Enabled), "PO/Req Xyr Synchronize is offered for a PO without requisition")
            Dim syncing As IAsyncResult = TestSupport.BeginOnUi(Sub() f.mnuPOCopy.PerformClick())
            Dim copy As frmPOCopy = TestSupport.WaitForForm(Of frmPOCopy)()
            TestSupport.WaitUntil(Function() copy.Enabled AndAlso copy.grdMain.RowCount = 1, "the synchronize form shows the requisition")
            TestSupport.OnUi(Sub()
                                 Assert.Equal("000112", copy.txtReqNum.Text.Trim)
                                 Assert.Equal("960.00", CStr(copy.grdMain.GetCellValue(2, 0)).Trim)
                                 ' The ship-to browse buttons step through the district's addresses.
                                 Assert.True(copy.tsNextShip.Enabled)
                                 ' Moves to the next ship-to address before saving, so the copy is
                                 ' saved with an address other than the first.
                                 copy.tsNextShip.PerformClick()
                                 copy.tsbSave.PerformClick()
                             End Sub)
            TestSupport.EndOnUi(syncing)
            ' The PO now names the requisition, and a year-27 copy is created. CreatedFromReqNo
            ' keeps the number it was copied from.
            Assert.Equal("000112", POHeader("000502")("PohxReqNo"))
            Dim copied As StoreRow = DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", "000112")
            Assert.Equal("000502", copied("PoNo"))
            Assert.Equal("000112", copied("CreatedFromReqNo"))
            Assert.Equal("000112", TestSupport.OnUi(Function() f.txtReqNum.Text.Trim))

            Assert.True(TestSupport.OnUi(Function() f.mnuPOUnCopy.Enabled), "Remove Synchronization is offered now")
            Dim removing As IAsyncResult = TestSupport.BeginOnUi(Sub() f.mnuPOUnCopy.PerformClick())
            copy = TestSupport.WaitForForm(Of frmPOCopy)()
            TestSupport.WaitUntil(Function() copy.Enabled AndAlso copy.grdMain.RowCount = 1, "the remove form shows the requisition")
            TestSupport.OnUi(Sub() copy.tsbSave.PerformClick())
            TestSupport.EndOnUi(removing)
            ' Remove Synchronization resets the PO's requisition to "000000" and deletes the
            ' copied header together with its d_req_enc rows.
            Assert.Equal("000000", POHeader("000502")("PohxReqNo"))
            Assert.Null(DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", "000112"))
            Assert.Empty(DataStore.FindAll("d_req_enc", "RqeDist", "01", "RqeYear", "27", "RqeNo", "000112"))
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub MassSynchronizationSynchronizesTheTickedPOs()
        Dim f As frmPOInspect = OpenInspect("000501")
        Try
            TestSupport.BeginOnUi(Sub() f.mnuMassSynch.PerformClick())
            Dim mass As frmPOMassSync = TestSupport.WaitForForm(Of frmPOMassSync)()
            TestSupport.OnUi(Sub() mass.tsbSearch.PerformClick())
            ' Column 3 of the mass-synchronization grid holds the PO number. It is compared
            ' untrimmed here.
            Dim listed As List(Of String) = TestSupport.OnUi(Function() Enumerable.Range(0, mass.grdMain.RowCount).Select(Function(i) CStr(mass.grdMain.GetCellValue(3, i))).ToList)
            Assert.Contains("000505", listed)
            TestSupport.OnUi(Sub()
                                 For i As Integer = 0 To mass.grdMain.RowCount - 1
                                     ' Only 000505 is ticked, so only that PO is synchronized.
                                     mass.grdMain.SetCellValue(0, i, CStr(mass.grdMain.GetCellValue(3, i)) = "000505")
                                 Next
                                 mass.tsbMassSync.PerformClick()
                             End Sub)
            WaitIdle(mass)
            Assert.Equal("000113", POHeader("000505")("PohxReqNo"))
            ' A synchronized PO drops out of the list on the next read.
            Assert.DoesNotContain("000505", TestSupport.OnUi(Function() Enumerable.Range(0, mass.grdMain.RowCount).Select(Function(i) CStr(mass.grdMain.GetCellValue(3, i))).ToList))
            CloseForm(mass)
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub AssignPOFromTheQueueGivesTheDistrictsNextNumberAndApprovesTheStep()
        ' The district's counter stands below numbers in use (000501-000505): they are skipped.
        DataStore.Find("counters", "District", "01", "Counter", "PO")("Value") = "500"
        ' The counter is set to 500, so the next number would be 000501. The expected number is
        ' the first six-digit number from 000501 upward with no year-27 PO header. For example,
        ' with 000501–000505 in use it is 000506.
        Dim expected As String = Enumerable.Range(501, 500).Select(Function(n) n.ToString("000000")).First(Function(n) POHeader(n) Is Nothing)
        CheckQueueRow("000101")
        Dim assigning As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.mnuAssnPO.PerformClick())
        Dim f As frmAssignPONote = TestSupport.WaitForForm(Of frmAssignPONote)()
        Try
            TestSupport.OnUi(Sub()
                                 f.txtComments.Text = "Quote accepted, order placed."
                                 f.tsbSave.PerformClick()
                             End Sub)
            TestSupport.EndOnUi(assigning)
        Finally
            CloseForm(f)
        End Try
        Dim poNo As String = DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", "000101")("PoNo")
        Assert.Equal(expected, poNo.Trim)
        Assert.Equal("000101", POHeader(poNo)("PohxReqNo"))
        ' The new PO's lines add up to the requisition's total of 968.75.
        Assert.Equal(968.75D, POLines(poNo).Sum(Function(x) x.Dec("PodxAtAmt")))
        Dim stepRow As StoreRow = DataStore.Find("route", "District", "01", "Year", "27", "PrNo", "000101", "Queue", "PURCH")
        ' Assigning the PO approves the PURCH step ("A") and stores the typed comment on it.
        Assert.Equal("A", stepRow("Status"))
        Assert.Equal("Quote accepted, order placed.", stepRow("Comment"))
        ' The new pair is also added to the _ApprovedPOs list that Show Approved POs reads.
        Assert.Contains(modGlobal._ApprovedPOs, Function(a) a.PONum = poNo AndAlso a.ReqNum = "000101")
    End Sub

    <Fact>
    Public Sub AssignPOSavedAgainWhileTheServerHasNotAnsweredSendsTheAssignmentOnce()
        ' 000111 waits in the Purchasing queue, which assigns POs.
        Dim purchStep As Func(Of StoreRow, Boolean) = Function(r) r("PrNo") = "000111" AndAlso r("Year") = "27" AndAlso r("Queue") = "PURCH"
        Dim header As Func(Of StoreRow, Boolean) = Function(h) h("PrNo") = "000111" AndAlso h("PrRefYear") = "27"
        ' Puts 000111 into the PURCH queue as a waiting step. The Finally block restores status
        ' "P" and an empty queue code.
        DataStore.Update("route", purchStep, Sub(r) r("Status") = "W")
        DataStore.Update("po_req_header", header, Sub(h) h("QueueCode") = "PURCH")
        Dim f As frmAssignPONote = Nothing
        Try
            WaitMainIdle()
            TestSupport.OnUi(Sub()
                                 Main.tsbQueueMgt.PerformClick()
                                 Main.tsbRefresh.PerformClick()
                             End Sub)
            CheckQueueRow("000111")
            TestSupport.BeginOnUi(Sub() Main.mnuAssnPO.PerformClick())
            f = TestSupport.WaitForForm(Of frmAssignPONote)()
            ' The form has to finish loading before Save means anything.
            TestSupport.WaitLoaded(f)
            ' The server leaves the assignment unanswered: Save is clicked again while the form waits for it.
            Assert.Equal(1, SentWhenSavedTwice(f, f.tsbSave, "13"))
        Finally
            If f IsNot Nothing Then CloseForm(f)
            DataStore.Update("route", purchStep, Sub(r) r("Status") = "P")
            DataStore.Update("po_req_header", header, Sub(h) h("QueueCode") = "")
        End Try
    End Sub

    <Fact>
    Public Sub ShowApprovedPOsListsAPONumberTypedWhereTheDistrictDoesNotNumber()
        Dim options As StoreRow = DataStore.Find("po_options", "District", "01", "Year", "27")
        options("AutoNumber") = "N"
        Dim f As frmAssignPONote = Nothing
        Dim list As frmApprovedPOs = Nothing
        Try
            CheckQueueRow("000110")
            Dim assigning As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.mnuAssnPO.PerformClick())
            f = TestSupport.WaitForForm(Of frmAssignPONote)()
            ' The first Save ends after the number in use is refused. The second Save, below, is
            ' not kept, because assigning only ends once the note form closes.
            Dim saving As IAsyncResult = TestSupport.BeginOnUi(Sub() f.tsbSave.PerformClick())
            ' The district does not number its POs: the number is asked for; one in use is refused, and one
            ' typed with a space is taken trimmed and zero-padded.
            Dim ask As frmPONumber = TestSupport.WaitForForm(Of frmPONumber)()
            TestSupport.OnUi(Sub()
                                 ask.txtPONumber.Text = "501"
                                 ask.btnOK.PerformClick()
                             End Sub)
            ' "501" is padded to 000501, which is already a PO, so it is refused.
            Assert.Equal("Error: Manually selected PO Number is already in use", AnswerMessageBox())
            TestSupport.EndOnUi(saving)
            TestSupport.BeginOnUi(Sub() f.tsbSave.PerformClick())
            ask = TestSupport.WaitForForm(Of frmPONumber)()
            TestSupport.OnUi(Sub()
                                 ask.txtPONumber.Text = " 777"
                                 ask.btnOK.PerformClick()
                             End Sub)
            TestSupport.EndOnUi(assigning)
            ' The typed " 777" is trimmed and padded to 000777, and the PO carries the
            ' requisition.
            Assert.Equal("000110", POHeader("000777")("PohxReqNo"))

            TestSupport.BeginOnUi(Sub() Main.mnuApprovedPOs.PerformClick())
            list = TestSupport.WaitForForm(Of frmApprovedPOs)()
            Dim shown As List(Of String) = TestSupport.OnUi(Function() Enumerable.Range(0, list.grdData.RowCount).
                                                                Select(Function(i) CStr(list.grdData.GetCellValue(0, i)).Trim & "/" & CStr(list.grdData.GetCellValue(1, i)).Trim).ToList)
            ' Each list row is formed as "PO/requisition" from columns 0 and 1.
            Assert.Contains("000777/000110", shown)
        Finally
            options("AutoNumber") = "Y"
            If list IsNot Nothing Then CloseForm(list)
            If f IsNot Nothing Then CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub AssignPOsToSeveralRequisitionsListsThoseWaitingForAPOAndNumbersTheTickedOnes()
        WaitMainIdle()
        TestSupport.BeginOnUi(Sub() Main.mnuAssignPOs.PerformClick())
        Dim f As frmAssignMultiPO = TestSupport.WaitForForm(Of frmAssignMultiPO)()
        Try
            TestSupport.OnUi(Sub() f.tsbSearch.PerformClick())
            Dim reqs As List(Of String) = TestSupport.OnUi(Function() Enumerable.Range(0, f.grdMain.RowCount).Select(Function(i) CStr(f.grdMain.GetCellValue(1, i)).Trim).ToList)
            Assert.Contains("000102", reqs)
            ' A requisition not waiting for a PO is not listed.
            Assert.DoesNotContain("000104", reqs)
            TestSupport.OnUi(Sub() AssignOnly(f, "000102"))
            WaitIdle(f)
            Dim poNo As String = DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", "000102")("PoNo").Trim
            Assert.NotEqual("", poNo)
            ' Column 8 shows the assigned number in the requisition's row. The row index was taken
            ' before assigning, so the list order must not change.
            Assert.Equal(poNo, TestSupport.OnUi(Function() CStr(f.grdMain.GetCellValue(8, reqs.IndexOf("000102"))).Trim))
            Assert.Equal("000102", POHeader(poNo)("PohxReqNo"))
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub AssignPOsAsksAgainForAPONumberLeftEmptyWhereTheDistrictDoesNotNumber()
        Dim options As StoreRow = DataStore.Find("po_options", "District", "01", "Year", "27")
        Dim stepRow As StoreRow = DataStore.Find("route", "District", "01", "Year", "27", "PrNo", "000111", "Queue", "PURCH")
        options("AutoNumber") = "N"
        ' Puts 000111 at a waiting PURCH step so it is listed. The Finally block restores "P".
        stepRow("Status") = "W"
        WaitMainIdle()
        TestSupport.BeginOnUi(Sub() Main.mnuAssignPOs.PerformClick())
        Dim f As frmAssignMultiPO = TestSupport.WaitForForm(Of frmAssignMultiPO)()
        Try
            TestSupport.OnUi(Sub() f.tsbSearch.PerformClick())
            ' AssignOnly is started without waiting, because the number dialog it opens is modal.
            Dim assigning As IAsyncResult = TestSupport.BeginOnUi(Sub() AssignOnly(f, "000111"))
            Dim ask As frmAssignPONum = TestSupport.WaitForForm(Of frmAssignPONum)()
            ' The user enters the number box, leaves it empty and clicks OK: no number goes out.
            TestSupport.BeginOnUi(Sub()
                                      ' Runs the box's Validating handler with a fresh
                                      ' CancelEventArgs, as leaving the empty box would.
                                      Invoke(ask, "txtPONumber_Validating", ask.txtPONumber, New System.ComponentModel.CancelEventArgs())
                                      ask.btnOK.PerformClick()
                                  End Sub)
            Assert.Equal("A PO Number must be entered.", AnswerMessageBox())
            TestSupport.OnUi(Sub() ask.btnCancel.PerformClick())
            TestSupport.EndOnUi(assigning)
            ' Trimming zeros accepts both an empty PoNo and "000000" as "no number assigned".
            Assert.Equal("", DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", "000111")("PoNo").Trim.Trim("0"c))
            ' No PO is created under the all-zero number.
            Assert.Null(POHeader("000000"))
        Finally
            options("AutoNumber") = "Y"
            stepRow("Status") = "P"
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub FormsToVendorFindsThePOsFormsAndOpensOne()
        WaitMainIdle()
        TestSupport.BeginOnUi(Sub() Main.mnuPOPDFSearch.PerformClick())
        Dim f As frmPDFSearch = TestSupport.WaitForForm(Of frmPDFSearch)()
        Try
            TestSupport.OnUi(Sub()
                                 ' "501" finds PO 000501, as the single result row shows.
                                 f.txtPONumber.Text = "501"
                                 f.tsbSearch.PerformClick()
                             End Sub)
            Assert.Equal(1, TestSupport.OnUi(Function() f.grdMain.RowCount))
            ' The private OpenSelectedPDF is started through reflection without waiting. The
            ' viewer form is then waited for by its type name.
            TestSupport.BeginOnUi(Sub() Invoke(f, "OpenSelectedPDF"))
            TestSupport.WaitUntil(Function() Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType.Name = "PDFViewerForm" AndAlso x.Visible), "the form opens in the viewer")
            ' The form is written to the user's temp folder under its document id.
            Dim written As String = IO.Path.Combine(TELTANORGlobal.TELTANORPathDataIXSARIXUser, "temp", "000000201.PDF")
            Dim expected() As Byte = Convert.FromBase64String(DataStore.Find("po_forms", "DocID", "000000201")("Content"))
            Dim bytes() As Byte = IO.File.ReadAllBytes(written)
            ' The file ends as the stored one (the writer may put an encoding mark first).
            Assert.Equal(expected, bytes.Skip(bytes.Length - expected.Length).ToArray)
            ' Opening the form counts as one view in TimesViewed.
            Assert.Equal("1", DataStore.Find("po_forms", "DocID", "000000201")("TimesViewed"))
            TestSupport.OnUi(Sub()
                                 ' Copied to a list first, because closing a form removes it from
                                 ' OpenForms while the loop runs.
                                 For Each v As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "PDFViewerForm").ToList
                                     v.Close()
                                 Next
                             End Sub)
        Finally
            CloseForm(f)
        End Try
    End Sub
#End Region

#Region "Rules the jobs rest on"
    <Fact>
    Public Sub ThePOReadsThroughTheRequisitionReadAndAPOWithoutRequisitionHasNone()
        TestSupport.OnUi(Sub()
                             Dim po As New PurchaseOrder()
                             Assert.Null(po.PurchaseOrderRecord("01", "27", "000503"))
                             ' A PO without a requisition has no requisition header, and its
                             ' requisition number reads "000000".
                             Assert.False(po.HasReqHeader)
                             Assert.Equal("000000", po.ReqNumber)
                             Assert.Equal("09/30/2026", po.DatePaid)
                             Assert.Equal(New String() {"0001", "0002"}, po.AccountClassInfo.Select(Function(l) l.PodxAtLine).ToArray)
                             Assert.Equal("N/A", po.DisplayChangeOrder(""))
                             ' A number nobody has is free, one on file is taken (the same read).
                             Dim probe As New PurchaseOrder()
                             ' The PurchaseOrder's default indexer answers whether the district,
                             ' year and number are already in use.
                             Assert.False(probe("01", "27", "000999"))
                             Assert.True(probe("01", "27", "000503"))
                             Assert.NotNull(New PurchaseOrder().PurchaseOrderRecord("01", "27", "000999"))
                         End Sub)
    End Sub

    <Fact>
    Public Sub PaymentActivityKeepsAnAccountLineAndThePO()
        ' Counted first so the test can show that no account line was removed.
        Dim lines As Integer = POLines("000503").Count
        Dim f As frmPOInspect = OpenInspect("000503")
        Try
            TestSupport.OnUi(Sub()
                                 f.tsbChange.PerformClick()
                                 f.grdMain.GoToRow(0)
                             End Sub)
            Dim deleting As IAsyncResult = TestSupport.BeginOnUi(Sub() f.tsbDeleteRow.PerformClick())
            Assert.Equal("There is payment activity on this account, cannot delete.", AnswerMessageBox())
            TestSupport.EndOnUi(deleting)
            ' The server keeps to the same rule when asked directly, and keeps the paid PO.
            TestSupport.OnUi(Sub()
                                 ' Called directly on the form's PurchaseOrder: deleting or
                                 ' changing a paid line fails, and so does deleting the PO.
                                 Assert.False(f.CurrentPO.DeleteAccount(0))
                                 f.CurrentPO.ChangeAccount(0, "014100002100", 1800, "P")
                                 Assert.False(f.CurrentPO.UpdateAccountSuccessful)
                                 Assert.Equal("Error: There is payment activity on this account, the account cannot be changed", f.CurrentPO.ServerError)
                                 f.CurrentPO.DeletePurchaseOrder()
                                 Assert.False(f.CurrentPO.DeleteSuccessful)
                             End Sub)
            ' The store still holds every line and the header after the refused calls.
            Assert.Equal(lines, POLines("000503").Count)
            Assert.NotNull(POHeader("000503"))
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub TheInspectFormsBudgetCheckIsInitializedAndReportsTheFundsStatus()
        Dim f As frmPOInspect = OpenInspect("000501")
        Try
            TestSupport.OnUi(Sub()
                                 ' The field name is read exactly as the form declares it.
                                 Assert.True(Field(Of Boolean)(f, "_booBugetCheckingInit"), "32/01 initialized the budget check")
                                 ' 100.00 fits the account's funds and gives "OK". 900000.00
                                 ' exceeds them and gives "BW".
                                 f.FundsVerification("100.00", "014100001100")
                                 Assert.Equal("OK", Field(Of String)(f, "_FundsVerificationStatus"))
                                 ' More than the account and its fund/object hold: a soft-posting warning.
                                 f.FundsVerification("900000.00", "014100001100")
                                 Assert.Equal("BW", Field(Of String)(f, "_FundsVerificationStatus"))
                             End Sub)
        Finally
            CloseForm(f)
        End Try
    End Sub

    <Fact>
    Public Sub SynchronizeRefusesAPOWithARequisitionOrWithoutAPriorYearOneAndRenumbersATakenNumber()
        TestSupport.OnUi(Sub()
                             ' The fiscal year is passed to these server calls with four digits,
                             ' while the store keys hold two.
                             Dim linked As New GlobalServerCalls.POCOPYData With {.District = "01", .FiscalYear = "2027", .PONumber = "000501"}
                             Assert.False(GlobalServerCalls.CanCopyPO(linked))
                             Assert.Equal("Error: Purchase Order 000501 already has requisition 000106", linked.DBError.Trim)
                             Dim orphan As New GlobalServerCalls.POCOPYData With {.District = "01", .FiscalYear = "2027", .PONumber = "000503"}
                             Assert.False(GlobalServerCalls.CanCopyPO(orphan))
                             Assert.StartsWith("Error: No requisition of the prior fiscal year", orphan.DBError)
                             Dim never As New GlobalServerCalls.POUNCOPYData With {.District = "01", .FiscalYear = "2027", .PONumber = "000501"}
                             ' Remove Synchronization is refused for a PO that was never
                             ' synchronized.
                             Assert.False(GlobalServerCalls.CanUnCopyPO(never))
                         End Sub)

        ' A PO rolled from 2026 whose requisition number is taken in 2027 gets a new number.
        Dim po As StoreRow = DataStore.NewRow("po_header")
        ' A new year-27 PO, 000620, is added without a requisition. Its number is used by no other
        ' test.
        po("PohxDist") = "01" : po("PohxYear") = "27" : po("PohxNo") = "000620" : po("PohxReqNo") = "000000" : po("PohxVeNo") = "000101"
        DataStore.Add("po_header", po)
        ' A prior-year (26) requisition is copied under number 000102 and linked to 000620. Year
        ' 27 already has a 000102, so the synchronized copy cannot keep its number.
        Dim old As StoreRow = DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "26", "PrNo", "000109").Copy
        old("PrNo") = "000102" : old("PoNo") = "000620"
        DataStore.Add("po_req_header", old)
        TestSupport.OnUi(Sub()
                             Dim copy As New GlobalServerCalls.POCOPYData With {.District = "01", .FiscalYear = "2027", .PONumber = "000620"}
                             ' The first call only checks and reports the prior-year requisition
                             ' number. The Update-mode call with that number then makes the copy.
                             Assert.True(GlobalServerCalls.CanCopyPO(copy), copy.DBError)
                             Assert.Equal("000102", copy.ReturnedReqNumber)
                             copy = New GlobalServerCalls.POCOPYData With {.District = "01", .FiscalYear = "2027", .PONumber = "000620",
                                                                         .CallingMode = GlobalServerCalls.POCOPYData.CopyMode.Update, .CallingReqNumber = "000102"}
                             Assert.True(GlobalServerCalls.CanCopyPO(copy), copy.DBError)
                         End Sub)
        Dim newNo As String = POHeader("000620")("PohxReqNo")
        ' The copy is given a new number. CreatedFromReqNo still points back to 000102.
        Assert.NotEqual("000102", newNo)
        Assert.Equal("000102", DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", newNo)("CreatedFromReqNo"))
        ' The year-27 requisition 000102 still names its own vendor, so the copy did not overwrite
        ' it.
        Assert.Equal("Evergreen Books and Media", DataStore.Find("vendor", "No", DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", "000102")("RemoteVeNo"))("Name"))
    End Sub

    <Fact>
    Public Sub MassSynchronizationNeedsTheFromYearBeforeTheToYear()
        Dim f As frmPOInspect = OpenInspect("000501")
        Try
            TestSupport.BeginOnUi(Sub() f.mnuMassSynch.PerformClick())
            Dim mass As frmPOMassSync = TestSupport.WaitForForm(Of frmPOMassSync)()
            ' From and To Year the same: the search is refused with the server's reason and lists nothing.
            TestSupport.OnUi(Sub() mass.cboFromYear.SelectedValue = "2027")
            Dim searching As IAsyncResult = TestSupport.BeginOnUi(Sub() mass.tsbSearch.PerformClick())
            Assert.Equal("Error: The From Year must be before the To Year", AnswerMessageBox().Trim)
            TestSupport.EndOnUi(searching)
            Assert.Equal(0, TestSupport.OnUi(Function() mass.grdMain.RowCount))
        Finally
            ' CloseForm closes the topmost forms first, so it also closes the mass-synchronization
            ' form left open above the inspect form.
            CloseForm(f)
        End Try
    End Sub
#End Region

End Class
