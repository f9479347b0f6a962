' The main window's jobs, run from the program's start through its menu items, toolbar buttons and
' dialogs: search, the queue (refresh, toggle year, profiles, processing queue, users' queues,
' absence, select/clear all, navigation, sorting), approve and cancel, quick view, grid output and
' the settings.

Imports System.Data
Imports System.IO
Imports System.Reflection
Imports TELTANORSystem.AppServer
Imports TELTANORSystem.TELTANORNetBase

''' <summary>
''' xUnit's IClassFixture gives every test of this class the same ProgramFixture, so all tests drive
''' one running main window and one static DataStore. A change a test makes to the data stays for
''' the tests after it unless the test puts it back, as the Finally blocks below do.
''' </summary>
Public Class MainWindowTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _Program As ProgramFixture

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this constructor runs before
    ''' every test and puts the window back into a known queue state.
    ''' </summary>
    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
        ' Each test starts on the user's own queue of the current year, with profile 1.
        TestSupport.OnUi(Sub()
                             ' Emptied before Queue Management is clicked, so a processing queue
                             ' picked through Select Processing Queue in an earlier test is not
                             ' carried into this one.
                             modGlobal.strSuperuserQueue = ""
                             Main.tsbQueueMgt.PerformClick()
                             Main.mnuToggleYear1.PerformClick()
                         End Sub)
    End Sub

    ''' <summary>
    ''' Read through the fixture on each use. Any access to the form's controls must still be
    ''' wrapped in TestSupport.OnUi.
    ''' </summary>
    Private ReadOnly Property Main As frmMain
        Get
            Return _Program.MainForm
        End Get
    End Property

#Region "Helpers"
    ''' <summary>The texts of a grid column (on the UI thread).</summary>
    Private Shared Function GridValues(ByVal grid As DataGridView, ByVal column As Integer) As List(Of String)
        ' Must run on the UI thread; test-thread callers go through GridColumn. Cell texts are
        ' trimmed because the tests compare them with unpadded strings such as "000102".
        Return Enumerable.Range(0, grid.RowCount).Select(Function(i) CStr(grid.Rows(i).Cells(column).Value).Trim).ToList
    End Function

    Private Function GridColumn(ByVal grid As DataGridView, ByVal column As Integer) As List(Of String)
        ' Wraps GridValues in OnUi so a test can read a column from its own thread.
        Return TestSupport.OnUi(Function() GridValues(grid, column))
    End Function

    Private Function QueueReqs() As List(Of String)
        ' Column 2 of the queue grid holds the requisition number. It is the value the tests match
        ' against PrNo.
        Return GridColumn(Main.grdQueueResults, 2)
    End Function

    ''' <summary>Checks the queue rows of the requisitions given (and clears the others).</summary>
    Private Sub CheckQueueRows(ByVal ParamArray reqs() As String)
        TestSupport.OnUi(Sub()
                             Dim grid = Main.grdQueueResults
                             For i As Integer = 0 To grid.RowCount - 1
                                 ' Every row is written, not only the matching ones, so checks
                                 ' left by an earlier test are cleared as well.
                                 grid.SetCellValue(0, i, reqs.Contains(CStr(grid.GetCellValue(2, i)).Trim))
                             Next
                             ' Commits the pending cell edit, so the next toolbar command reads
                             ' the new check-box values.
                             grid.EndEdit()
                         End Sub)
    End Sub

    ''' <summary>The message the main window shows in its status strip.</summary>
    Private Function StatusMessage() As String
        ' Searches only status strips placed directly on the form. First throws if no item is
        ' named tslMessage, which fails the test instead of returning an empty message.
        Return TestSupport.OnUi(Function() Main.Controls.OfType(Of StatusStrip).SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)).
                                               First(Function(i) i.Name = "tslMessage").Text)
    End Function

    Private Function HeaderRow(ByVal prNo As String) As StoreRow
        ' Requisition headers are keyed by district "01", year "27" and the six-digit number.
        Return DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", prNo)
    End Function
#End Region

#Region "Search"
    <Fact>
    Public Sub SearchFillsTheRequisitionGridWithTheMatchingRequisitionsAndSaysWhenNoneMatch()
        ' Switches to the requisition screen before filling the criteria. Controls.Find with True
        ' searches nested child controls, and Find(...)(0) throws if the box is missing.
        Dim setCriteria = Sub(reqFrom As String, reqTo As String)
                              TestSupport.OnUi(Sub()
                                                   Main.tsbRequisition.PerformClick()
                                                   Main.TeltanorRequisitionLayout1.Controls.Find("txtReqFrom", True)(0).Text = reqFrom
                                                   Main.TeltanorRequisitionLayout1.Controls.Find("txtReqTo", True)(0).Text = reqTo
                                                   Main.tsbSearch.PerformClick()
                                               End Sub)
                          End Sub
        setCriteria("102", "104")
        ' Sorted because only the set of numbers is asserted, not the order the grid shows them
        ' in.
        Assert.Equal({"000102", "000103", "000104"}, GridColumn(Main.grdReqResults, 1).OrderBy(Function(x) x).ToArray)
        Assert.Equal("3 records found.", StatusMessage())

        ' A range with no requisitions on file must leave the grid empty and change the status
        ' message.
        setCriteria("900", "901")
        Assert.Empty(GridColumn(Main.grdReqResults, 1))
        Assert.Equal("No records found.", StatusMessage())
    End Sub
#End Region

#Region "Queue"
    <Fact>
    Public Sub RefreshQueueAndToggleYearReadTheQueueAgainFromTheServer()
        ' A requisition routed on to one of the user's queues shows after Refresh Queue.
        DataStore.Update("route", Function(r) r("PrNo").Trim = "000105" AndAlso r("Status").Trim = "W", Sub(r) r("Queue") = "BUYREV")
        Assert.DoesNotContain("000105", QueueReqs())
        TestSupport.OnUi(Sub() Main.tsbRefresh.PerformClick())
        Assert.Contains("000105", QueueReqs())

        ' The other year of Toggle Year has its own queue.
        TestSupport.OnUi(Sub() Main.mnuToggleYear2.PerformClick())
        Assert.Equal({"000109"}, QueueReqs().ToArray)
        Assert.Equal("26", TestSupport.OnUi(Function() Main.QueueCurrentYear))
        ' Switching back reads year 1 again, and the routed requisition is still there.
        TestSupport.OnUi(Sub() Main.mnuToggleYear1.PerformClick())
        Assert.Contains("000105", QueueReqs())
    End Sub

    <Fact>
    Public Sub SelectProcessingQueueShowsThePickedQueueAndViewUsersQueuesAnothersQueue()
        ' BeginOnUi is used because frmSuperuser is modal. The test carries on while the dialog is
        ' open, finds it with WaitForForm and drives it.
        TestSupport.BeginOnUi(Sub() Main.mnuSuperuser.PerformClick())
        Dim su As frmSuperuser = TestSupport.WaitForForm(Of frmSuperuser)()
        ' Looks up the data row whose trimmed Key is BUDGET and assigns its untrimmed Key. The
        ' value then matches the combo's DataSource exactly, padding included.
        TestSupport.OnUi(Sub() su.cboQueue.SelectedValue = CType(su.cboQueue.DataSource, DataTable).Rows.Cast(Of DataRow).First(Function(r) CStr(r("Key")).Trim = "BUDGET")("Key"))
        TestSupport.BeginOnUi(Sub() su.btnOK.PerformClick())
        ' The queue is reloaded after OK, so the grid is polled instead of being asserted once.
        TestSupport.WaitUntil(Function() GridValues(Main.grdQueueResults, 2).SequenceEqual({"000103"}), "the queue shows the Budget Office queue")
        ' A form shown with ShowDialog is hidden, not disposed, when it closes. It is disposed
        ' here explicitly.
        TestSupport.OnUi(Sub() su.Dispose())

        ' Kept so EndOnUi can wait for the menu handler after the dialog is closed.
        Dim viewing As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.mnuUserQueues.PerformClick())
        Dim uq As frmUserQueues = TestSupport.WaitForForm(Of frmUserQueues)()
        Try
            ' The originator list is filled by a server call. The wait needs more than one item
            ' and no request in progress.
            TestSupport.WaitUntil(Function() uq.cboOriginator.Items.Count > 1 AndAlso Not modGlobal._IsProcessing, "the users are listed")
            TestSupport.OnUi(Sub()
                                 Dim users As List(Of String) = uq.cboOriginator.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("Value")).Trim).ToList
                                 uq.cboOriginator.SelectedIndex = users.IndexOf("BOFFICE")
                             End Sub)
            Assert.Equal({"000103"}, GridColumn(uq.grdMain, 1).ToArray)
        Finally
            TestSupport.OnUi(Sub() uq.Close())
            TestSupport.EndOnUi(viewing)
            TestSupport.OnUi(Sub() uq.Dispose())
        End Try
    End Sub

    <Fact>
    Public Sub SelectAllAndClearAllSetTheCheckBoxesAndNavigationMovesBetweenCheckedRowsOnly()
        TestSupport.OnUi(Sub() Main.btnSelect.PerformClick())
        Assert.True(TestSupport.OnUi(Function() Enumerable.Range(0, Main.grdQueueResults.RowCount).All(Function(i) CBool(Main.grdQueueResults.GetCellValue(0, i)))))
        ' Last is only enabled once there are checked rows to move to.
        Assert.True(TestSupport.OnUi(Function() Main.tsbLast.Enabled))

        Dim reqs As List(Of String) = QueueReqs()
        Assert.True(reqs.Count >= 3, "three requisitions wait in the queue")
        ' Checks the first and third rows only, so navigation has to skip the unchecked second
        ' row.
        CheckQueueRows(reqs(0), reqs(2))
        ' Reads the requisition number of the grid's current row (RowIndex), which navigation
        ' moves.
        Dim current = Function() TestSupport.OnUi(Function() CStr(Main.grdQueueResults.GetCellValue(2, Main.grdQueueResults.RowIndex)).Trim)
        TestSupport.OnUi(Sub() Main.tsbFirst.PerformClick())
        Assert.Equal(reqs(0), current())
        TestSupport.OnUi(Sub() Main.tsbNext.PerformClick())
        Assert.Equal(reqs(2), current())
        ' On the last checked row both Next and Last are disabled. The Or is false only when both
        ' are.
        Assert.False(TestSupport.OnUi(Function() Main.tsbNext.Enabled Or Main.tsbLast.Enabled))
        TestSupport.OnUi(Sub() Main.tsbPrevious.PerformClick())
        Assert.Equal(reqs(0), current())

        TestSupport.OnUi(Sub() Main.btnClear.PerformClick())
        ' After Clear All, no row is checked and the forward navigation buttons are disabled
        ' again.
        Assert.False(TestSupport.OnUi(Function() Main.GridHasCheckedRow))
        Assert.False(TestSupport.OnUi(Function() Main.tsbFirst.Enabled Or Main.tsbNext.Enabled))
    End Sub

    <Fact>
    Public Sub DateColumnsSortAsDates()
        ' 12/15/2025 sorts after 08/20/2026 as text, but before it as a date.
        HeaderRow("000102")("DateAdded") = "20251215"
        ' Saved before Refresh, because the click reads the queue again and must find the new
        ' date.
        DataStore.Save("po_req_header")
        TestSupport.OnUi(Sub()
                             Main.tsbRefresh.PerformClick()
                             ' Column 5 is the date column, as the second assert shows.
                             Main.grdQueueResults.Sort(Main.grdQueueResults.Columns(5), System.ComponentModel.ListSortDirection.Ascending)
                         End Sub)
        Assert.Equal("000102", QueueReqs()(0))
        ' The date stored as yyyyMMdd ("20251215") is shown in the grid as MM/dd/yyyy.
        Assert.Equal("12/15/2025", GridColumn(Main.grdQueueResults, 5)(0))
    End Sub
#End Region

#Region "Approve, cancel, set absence, profiles"
    <Fact>
    Public Sub ApproveAsksForThePONumberTheServerCannotGiveAndTheRequisitionLeavesTheQueue()
        ' The district numbers no POs itself this year, so the approval at the PO-assigning queue
        ' needs the number the user types.
        Dim numbering As StoreRow = DataStore.Find("po_options", "District", "01", "Year", "27")
        ' Put back to "Y" and saved in the Finally block, so later tests find automatic PO
        ' numbering again even if this one fails.
        numbering("AutoNumber") = "N"
        DataStore.Save("po_options")
        Try
            Assert.Contains("000110", QueueReqs())
            CheckQueueRows("000110")
            ' Started without waiting, because Approve opens the modal frmPONumber and this thread
            ' has to type into it.
            Dim approving As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.tsbApprove.PerformClick())
            Dim poNumber As frmPONumber = TestSupport.WaitForForm(Of frmPONumber)()
            ' OK without a number keeps the dialog open.
            TestSupport.BeginOnUi(Sub() poNumber.btnOK.PerformClick())
            Assert.Equal("A PO Number must be entered.", AnswerMessageBox(DialogResult.OK))
            ' The refused OK must leave the number dialog open for a second try.
            Assert.True(TestSupport.OnUi(Function() poNumber.Visible))
            TestSupport.OnUi(Sub() poNumber.txtPONumber.Text = "777")
            TestSupport.BeginOnUi(Sub() poNumber.btnOK.PerformClick())
            ' The approval handler can only finish after the second OK closes the dialog with a
            ' number.
            TestSupport.EndOnUi(approving)
            TestSupport.OnUi(Sub() poNumber.Dispose())
        Finally
            numbering("AutoNumber") = "Y"
            DataStore.Save("po_options")
        End Try

        Assert.DoesNotContain("000110", QueueReqs())
        ' The typed "777" is stored zero-padded to six digits as "000777".
        Assert.Equal("000777", HeaderRow("000110")("PoNo").Trim)
    End Sub

    <Fact>
    Public Sub CancelCancelsTheCheckedRequisitionWhichLeavesTheQueue()
        ' Without a checked row the program says so.
        CheckQueueRows()
        TestSupport.BeginOnUi(Sub() Main.tsbCancel.PerformClick())
        ' The Cancel command checks for a checked row before asking anything.
        Assert.Equal("You must select a row in the Queue grid.", AnswerMessageBox(DialogResult.OK))

        CheckQueueRows("000104")
        Dim cancelling As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.tsbCancel.PerformClick())
        ' Yes confirms the cancellation. The message text is compared exactly as the program shows
        ' it.
        Assert.Equal("Do you want to cancel the requistion?", AnswerMessageBox(DialogResult.Yes))
        TestSupport.EndOnUi(cancelling)

        ' "X" in RemoteReqStatus is the cancelled mark. The requisition also drops out of the
        ' queue.
        Assert.Equal("X", HeaderRow("000104")("RemoteReqStatus").Trim)
        Assert.DoesNotContain("000104", QueueReqs())
    End Sub

    <Fact>
    Public Sub SetAbsenceStoresTheUsersAbsenceAndRefusesAnEndDateWhenNotAbsent()
        ' A Func rather than a row, so every call reads the user's row again after a save.
        Dim user As Func(Of StoreRow) = Function() DataStore.Find("route_users", "District", "01", "UserName", "JBUYER")
        Dim setting As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.tsbSetAbsence.PerformClick())
        Dim f As frmSetAbsence = TestSupport.WaitForForm(Of frmSetAbsence)()
        Dim ends As Date = Date.Today.AddDays(10)
        ' Index 1 of cboAbsent is No and index 0 is Yes, as the "N" and "Y" asserts below show.
        ' The wait holds until the stored "not absent" value has been loaded.
        TestSupport.WaitUntil(Function() f.cboAbsent.SelectedIndex = 1 AndAlso Not modGlobal._IsProcessing, "the absence (not absent) is read")

        TestSupport.BeginOnUi(Sub()
                                  f.cboAbsent.SelectedIndex = 1
                                  f.datAbsEndDate.Value = ends
                                  f.tsbSave.PerformClick()
                              End Sub)
        ' With Absent = No, a save that carries an end date is refused, and the stored value is
        ' still "N".
        Assert.Equal("An End Date cannot be entered if the Absent value is No.", AnswerMessageBox(DialogResult.OK))
        Assert.Equal("N", user()("Absent").Trim)

        TestSupport.OnUi(Sub()
                             f.cboAbsent.SelectedIndex = 0
                             f.datAbsEndDate.Value = ends
                         End Sub)
        ' This save succeeds and closes the dialog. That is why EndOnUi(setting) returns once the
        ' save is done.
        TestSupport.BeginOnUi(Sub() f.tsbSave.PerformClick())
        TestSupport.EndOnUi(setting)
        TestSupport.OnUi(Sub() f.Dispose())

        Assert.Equal("Y", user()("Absent").Trim)
        ' The end date is stored as yyyyMMdd and shown in the legend as MM/dd/yyyy.
        Assert.Equal(ends.ToString("yyyyMMdd"), user()("AbsentEnds").Trim)
        ' The legend shows the owner absent until then.
        Assert.Equal("Y", GridColumn(Main.grdLegend, 2)(0))
        Assert.Equal(ends.ToString("MM/dd/yyyy"), GridColumn(Main.grdLegend, 3)(0))
    End Sub

    <Fact>
    Public Sub SelectUserProfileSwitchesToAnEnabledProfileOnly()
        TestSupport.OnUi(Sub() Main.mnuProfile2.PerformClick())
        ' Each profile puts its own code at the start of the status-strip line: "03334" for
        ' profile 2 and "03023" for profile 1.
        Assert.StartsWith("Profile: 03334 ", TestSupport.OnUi(Function() modGlobal.StatusStripDisplayLine()))
        Assert.True(TestSupport.OnUi(Function() Main.mnuProfile2.Checked))

        ' With profile 3 switched off in the user's security the server refuses it and profile 2
        ' stays.
        Dim guipurch As StoreRow = DataStore.Find("usersec", "UserName", "JBUYER", "SecId", "GUIPURCH")
        Dim saved As String = guipurch("Value")
        ' Replaces only the character at index 20 of the GUIPURCH security value with "N". The
        ' Finally block restores the whole saved string.
        guipurch("Value") = saved.Substring(0, 20) & "N" & saved.Substring(21)
        Try
            Dim switching As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.mnuProfile3.PerformClick())
            ' The server's refusal comes back as a message naming Profile 3. The menu check stays
            ' on profile 2.
            Assert.Contains("Profile 3", AnswerMessageBox(DialogResult.OK))
            TestSupport.EndOnUi(switching)
        Finally
            guipurch("Value") = saved
        End Try
        Assert.StartsWith("Profile: 03334 ", TestSupport.OnUi(Function() modGlobal.StatusStripDisplayLine()))
        Assert.True(TestSupport.OnUi(Function() Main.mnuProfile2.Checked AndAlso Not Main.mnuProfile3.Checked))

        ' Returns to profile 1, since the constructor resets the queue and the year but not the
        ' profile.
        TestSupport.OnUi(Sub() Main.mnuProfile1.PerformClick())
        Assert.StartsWith("Profile: 03023 ", TestSupport.OnUi(Function() modGlobal.StatusStripDisplayLine()))
    End Sub

#End Region

#Region "Quick view, grid output, inspect, settings"
    <Fact>
    Public Sub POQuickViewShowsTheSelectedRequisitionOrPO()
        ' The quick view shows the checked queue requisition.
        CheckQueueRows("000101")
        TestSupport.OnUi(Sub() Main.mnuPOQuickView.PerformClick())
        Dim text As String = QuickViewText()
        Assert.Contains("Req: 000101", text)
        Assert.Contains("Crayons, 24 colors, classroom pack", text)
        Assert.Contains("014100001100", text)
        ' By default the requisition's library messages are left out of the quick view.
        Assert.DoesNotContain("Deliver to the ship-to address", text)

        ' PO Quick View Settings: with the beginning/end messages as full text the requisition's
        ' library messages show too.
        Dim setting As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.mnuPOQuickViewSettings.PerformClick())
        Dim settings As frmPOQuickView = TestSupport.WaitForForm(Of frmPOQuickView)()
        ' The Full Text option takes effect once the settings form closes; the next quick view
        ' shows the library message.
        TestSupport.OnUi(Sub() settings.btnFullText.Checked = True)
        TestSupport.OnUi(Sub() settings.Close())
        TestSupport.EndOnUi(setting)
        TestSupport.OnUi(Sub() settings.Dispose())
        TestSupport.OnUi(Sub() Main.mnuPOQuickView.PerformClick())
        Assert.Contains("Deliver to the ship-to address between 7:00 AM and 3:00 PM.", QuickViewText())

        ' A PO entered without a requisition shows the PO and its account lines.
        TestSupport.OnUi(Sub()
                             ' On the PO screen, the quick view shows the PO of the current search
                             ' row instead of a requisition.
                             Main.tsbPurchaseOrder.PerformClick()
                             Main.TeltanorPurchaseOrderLayout1.txtPOFrom.Text = "000502"
                             Main.TeltanorPurchaseOrderLayout1.txtPOTo.Text = "000502"
                             Main.tsbSearch.PerformClick()
                             Main.tsbPOQuickView.PerformClick()
                         End Sub)
        text = QuickViewText()
        Assert.Contains("PO: 000502", text)
        Assert.Contains("Science kits - fall term", text)
        Assert.Contains("014100002100", text)
    End Sub

    <Fact>
    Public Sub GridOutputWritesTheQueueToAFile()
        ' The grid's save folder is stored with backslashes, which are turned into the platform's
        ' separator so the folder can be opened on any system.
        Dim folder As String = TestSupport.OnUi(Function() Main.grdQueueResults.FileSaveLocation).Replace("\"c, Path.DirectorySeparatorChar)
        ' A second of slack, so a file written in the same second as the click still passes the
        ' LastWriteTime filter.
        Dim before As DateTime = DateTime.Now.AddSeconds(-1)
        TestSupport.OnUi(Sub() Main.tsbGridOutput.PerformClick())
        ' Single fails if no new queue file was written, or if more than one was.
        Dim written As FileInfo = New DirectoryInfo(folder).GetFiles("grdQueueResults_*.csv").Where(Function(x) x.LastWriteTime >= before).Single
        Dim lines() As String = File.ReadAllLines(written.FullName)
        Assert.Contains("Req#", lines(0))
        ' One header line plus one line per queue row.
        Assert.Equal(QueueReqs().Count + 1, lines.Length)
        Assert.Contains(QueueReqs()(0), lines(1))
    End Sub

    ''' <summary>
    ''' Closes a requisition form without the unsaved-changes prompt (again while it is still
    ''' loading), answering No/OK to a message box it shows on its way out.
    ''' </summary>
    Private Sub CloseWhenReady(ByVal f As Form, ByVal opened As IAsyncResult)
        ' Polls until the open command returns or the default timeout passes. Each pass either
        ' answers a message box or tries to close the form.
        Dim sw As Stopwatch = Stopwatch.StartNew
        While Not opened.IsCompleted AndAlso sw.ElapsedMilliseconds < TestSupport.DefaultTimeoutMs
            ' A visible message box is found by its type name and answered No by setting
            ' DialogResult, which ends its modal loop.
            Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = "MessageBoxForm" AndAlso x.Visible)
            If box IsNot Nothing Then
                TestSupport.OnUi(Sub() box.DialogResult = DialogResult.No)
            ElseIf TestSupport.OnUi(Function() f.Visible AndAlso f.Enabled AndAlso Not modGlobal._IsProcessing) Then
                TestSupport.BeginOnUi(Sub()
                                          ' Clears whichever of the two private dirty flags the
                                          ' form class has. GetField returns Nothing for the one
                                          ' it lacks, so Close does not ask about unsaved changes.
                                          For Each name As String In {"_IsDirty", "_booDirty"}
                                              Dim dirty As FieldInfo = f.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
                                              If dirty IsNot Nothing Then dirty.SetValue(f, False)
                                          Next
                                          f.Close()
                                      End Sub)
            End If
            ' Pauses between polls so the UI thread can process the close.
            Threading.Thread.Sleep(300)
        End While
        TestSupport.EndOnUi(opened)
        TestSupport.OnUi(Sub() f.Dispose())
    End Sub

    <Fact>
    Public Sub InspectAndAddOpenTheRequisitionForm()
        CheckQueueRows("000101")
        Dim inspecting As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.tsbInspect.PerformClick())
        Dim f As frmRQInspect = TestSupport.WaitForForm(Of frmRQInspect)()
        ' Inspect opens frmRQInspect on the checked requisition. The wait holds until its number
        ' is shown.
        TestSupport.WaitUntil(Function() f.txtReqNum.Text.Trim = "000101", "the inspect form shows requisition 000101")
        CloseWhenReady(f, inspecting)

        Dim adding As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.tsbAdd.PerformClick())
        f = TestSupport.WaitForForm(Of frmRQInspect)()
        ' Add opens the same form class, in ADD_MODE.
        Assert.Equal(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE, TestSupport.OnUi(Function() f.Mode))
        CloseWhenReady(f, adding)

        ' On the PO screen Inspect opens the purchase order of the current row.
        TestSupport.OnUi(Sub()
                             Main.tsbPurchaseOrder.PerformClick()
                             Main.TeltanorPurchaseOrderLayout1.txtPOFrom.Text = "000501"
                             Main.TeltanorPurchaseOrderLayout1.txtPOTo.Text = "000501"
                             Main.tsbSearch.PerformClick()
                         End Sub)
        Dim inspectingPO As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.tsbInspect.PerformClick())
        Dim po As frmPOInspect = TestSupport.WaitForForm(Of frmPOInspect)()
        TestSupport.WaitUntil(Function() po.txtPONumber.Text.Trim = "000501", "the inspect form shows PO 000501")
        CloseWhenReady(po, inspectingPO)
    End Sub

    <Fact>
    Public Sub ClearSettingsOnExitSavesTheDefaultsInsteadOfTheUsersSettings()
        ' SaveSettings is private. It is called through reflection on the UI thread, so the test
        ' can read what it writes without exiting the program.
        Dim saveSettings = Sub() TestSupport.OnUi(Sub() GetType(frmMain).GetMethod("SaveSettings", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Main, Nothing))
        TestSupport.OnUi(Sub()
                             Main.mnuStartupPOs.PerformClick()
                             Main.mnuClassicPDFReader.PerformClick()
                         End Sub)
        saveSettings()
        ' The PO start-up screen is saved as "P" and the classic PDF reader as "N" in
        ' UseQSSPDFReader.
        Assert.Equal("P", QSSXDSProxy.SettingValue("GENERAL", "DefaultStartUpScreen", ""))
        Assert.Equal("N", QSSXDSProxy.SettingValue("GENERAL", "UseQSSPDFReader", ""))

        TestSupport.OnUi(Sub() Main.mnuClearSettings.PerformClick())
        Assert.True(TestSupport.OnUi(Function() Main.mnuClearSettings.Checked))
        ' With Clear Settings checked, the save writes the defaults (an empty start-up screen and
        ' "Y" for the reader) instead of the choices made above.
        saveSettings()
        Assert.Equal("", QSSXDSProxy.SettingValue("GENERAL", "DefaultStartUpScreen", "").Trim)
        Assert.Equal("Y", QSSXDSProxy.SettingValue("GENERAL", "UseQSSPDFReader", ""))
        ' Unchecked again, so later saves store the user's settings.
        TestSupport.OnUi(Sub() Main.mnuClearSettings.PerformClick())
    End Sub
#End Region

End Class
