' The change-order jobs, started from a PO as a user starts them (frmPOInspect -> Change Order ->
' frmChangeOrder, or frmChangeOrder opened on a PO the way frmPOInspect opens it): the change-order
' information, history and change log, each kind of change edited and saved, the reset of print
' dates, the forms to vendor of change orders and the description of an attachment.

Imports System.Reflection
Imports TELTANORSystem.AppServer
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

''' <summary>
''' Each test drives the running program through its windows, as a user would, and then checks the
''' rows that DataStore holds. Most tests work on PO 000501 and its requisition 000106. Each test
''' ends in CloseAll, inside Finally, so that the windows it opened do not stay open for the next
''' test.
''' </summary>
Public Class ChangeOrderTests
    Implements IClassFixture(Of ProgramFixture)

    ''' <summary>
    ''' As an xUnit class fixture, the same ProgramFixture instance is given to every test of this
    ''' class, so every test acts on one main window (MainForm).
    ''' </summary>
    Private ReadOnly _Program As ProgramFixture

    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
    End Sub

#Region "Helpers"
    ' The ShowDialog of the open frmChangeOrder (ended by CloseAll).
    Private _Shown As IAsyncResult

    ' Every window the test has seen open, in the order seen. A dialog the program shows with
    ' ShowDialog is hidden, not disposed, when it closes; Mono finalizes such an owned form on the
    ' finalizer thread, where its Dispose fails and ends the test run. CloseAll disposes them.
    Private ReadOnly _Seen As New List(Of Form)

    ''' <summary>On the UI thread: notes the open windows (the main window and message boxes aside).</summary>
    Private Sub NoteOpenForms()
        ' ToList takes a snapshot of OpenForms, so forms that open or close while the loop runs do
        ' not change the list being walked.
        For Each o As Form In Application.OpenForms.Cast(Of Form).ToList
            ' The main window stays open for the whole run, and message boxes are answered rather
            ' than disposed, so neither kind is noted. A form that has already been noted is not
            ' added a second time, which keeps _Seen in the order the forms were first seen.
            If o IsNot _Program.MainForm AndAlso o.GetType.Name <> "MessageBoxForm" AndAlso Not _Seen.Contains(o) Then _Seen.Add(o)
        Next
    End Sub

    ''' <summary>TestSupport.WaitForForm, noting the windows open.</summary>
    Private Function WaitForForm(Of TForm As Form)() As TForm
        ' The wait happens on the test thread. Only the noting of forms runs on the UI thread,
        ' because OpenForms and the form list belong to that thread.
        Dim f As TForm = TestSupport.WaitForForm(Of TForm)()
        TestSupport.OnUi(Sub() NoteOpenForms())
        Return f
    End Function

    ''' <summary>Opens frmChangeOrder on the PO the way frmPOInspect does (its PurchaseOrder read with 05/03, its vendor) and returns it once loaded.</summary>
    Private Function OpenChangeOrder(ByVal poNo As String) As frmChangeOrder
        ' BeginOnUi is used because ShowDialog blocks until the dialog closes. Its result is kept
        ' in _Shown, so that CloseAll can end this call after it has closed the form.
        _Shown = TestSupport.BeginOnUi(Sub()
                                  Dim po As New PurchaseOrder
                                  ' The PurchaseOrder is filled the way frmPOInspect fills it
                                  ' before it opens the change order, so the form starts with the
                                  ' same data a user would see.
                                  po.PurchaseOrderRecord("01", "27", poNo)
                                  Dim v As New TELTANORSystem.Databases.GLDSYS.VENDOR("Initialize")
                                  Dim f As New frmChangeOrder(DATA_FORM_MODE.INSPECT_MODE, po, v)
                                  f.ShowDialog(_Program.MainForm)
                              End Sub)
        ' Waiting for the form is not enough on its own. The form must also have finished loading,
        ' and it must show the PO that was asked for; only then can the test act on fields that
        ' are filled from the server replies.
        Dim form As frmChangeOrder = WaitForForm(Of frmChangeOrder)()
        TestSupport.WaitLoaded(form)
        TestSupport.WaitUntil(Function() form.txtPONumber.Text.Trim = poNo, "frmChangeOrder shows PO " & poNo)
        Return form
    End Function

    ''' <summary>Clicks the menu item (on the UI thread, not waiting) and returns the dialog of the type it opens.</summary>
    Private Function OpenDialog(Of TForm As Form)(ByVal item As ToolStripItem) As TForm
        ' The click runs without waiting because the menu item opens a modal dialog, and a
        ' synchronous call would not return until that dialog closed.
        TestSupport.BeginOnUi(Sub() item.PerformClick())
        ' The dialog is found by its type, so this helper expects that only one form of that type
        ' is open at a time.
        Dim d As TForm = WaitForForm(Of TForm)()
        TestSupport.WaitLoaded(d)
        Return d
    End Function

    ''' <summary>Starts the action on the UI thread and, when it shows a message box, answers it with the button; returns the message ("" when none came).</summary>
    Private Function Answer(ByVal action As Action, ByVal button As String) As String
        ' The messages are joined with " | ". For example, two boxes that say "A" and "B" give "A
        ' | B", and an action that shows no box gives "".
        Return String.Join(" | ", Answers(action, button))
    End Function

    ''' <summary>Starts the action on the UI thread and answers the message boxes it shows, in turn, with the buttons (the last one for any further box) until it ends; returns their messages.</summary>
    Private Function Answers(ByVal action As Action, ParamArray buttons() As String) As List(Of String)
        ' The action runs in the background on the UI thread. This lets the polling below find and
        ' answer each message box that the action shows while it is still running.
        Dim started As IAsyncResult = TestSupport.BeginOnUi(action)
        Dim texts As New List(Of String)
        ' Each poll notes the windows that are open, answers the first visible message box it
        ' finds, and reports completion only when no box is showing and the started action has
        ' returned.
        TestSupport.WaitUntil(Function()
                                  NoteOpenForms()
                                  Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = "MessageBoxForm" AndAlso x.Visible AndAlso Not x.IsDisposed)
                                  If box IsNot Nothing Then
                                      ' The text of the box is read by reflection from the private
                                      ' field msgbox_text of the message box form. The test
                                      ' depends on that field name.
                                      Dim text As String = CStr(box.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
                                      ' The button is picked by how many boxes have been answered
                                      ' so far, and the last button is used once the list runs
                                      ' out. For example, with ("Yes", "No") the first box gets
                                      ' Yes and the second and every later box get No. With a
                                      ' single "OK", every box gets OK.
                                      Dim button As String = buttons(Math.Min(texts.Count, buttons.Length - 1))
                                      texts.Add(text)
                                      Dim b As Button = box.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text = button)
                                      If b Is Nothing Then
                                          ' The box is closed with its last button before the
                                          ' exception is thrown, so the action is not left blocked
                                          ' on a box that nothing will answer.
                                          box.Controls.OfType(Of Button).Last.PerformClick()
                                          Throw New Exception("The message box """ & text & """ has no button " & button)
                                      End If
                                      b.PerformClick()
                                      ' Returning False keeps the wait polling, because the same
                                      ' action may go on to show another message box after this
                                      ' one.
                                      Return False
                                  End If
                                  ' The action counts as finished only once its call on the UI
                                  ' thread has completed, and that happens after every box it
                                  ' showed has been answered.
                                  Return started.IsCompleted
                              End Function, "the action ends (messages so far: " & String.Join(" | ", texts) & ")")
        ' The started call has completed by this point, so ending it here does not block.
        TestSupport.EndOnUi(started)
        Return texts
    End Function

    ''' <summary>
    ''' Clicks the dialog's save item and waits until the dialog closes. A message (such as a
    ''' question about unsaved changes after the save) fails the test.
    ''' </summary>
    Private Sub Save(ByVal dialog As Form, ByVal saveItem As ToolStripItem)
        ' No is used to answer any box that saving shows, such as an unsaved-changes question. A
        ' successful save is expected to show no box at all, so msg must be "".
        Dim msg As String = Answer(Sub() saveItem.PerformClick(), "No")
        Assert.True(msg = "", "saving shows: " & msg)
        ' The failure text includes every item of the dialog's status strips, so a save refused
        ' without a message box still shows its reason in the test output.
        TestSupport.WaitUntil(Function() dialog.IsDisposed OrElse Not dialog.Visible, "the " & dialog.GetType.Name & " closes after saving (it showed """ & msg & """, status """ &
                              TestSupport.OnUi(Function() String.Join(" ", dialog.Controls.OfType(Of StatusStrip).SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)).Select(Function(i) i.Text))) & """)")
        Dim owner As Form = dialog.Owner
        ' The owner is disabled, or busy with modGlobal._IsProcessing, while it reloads after the
        ' dialog. Waiting for the reload keeps the next step from acting on the owner's old data.
        If owner IsNot Nothing Then TestSupport.WaitUntil(Function() owner.Enabled AndAlso Not modGlobal._IsProcessing, "the " & owner.GetType.Name & " has reloaded")
    End Sub

    ''' <summary>
    ''' Closes every window the test left open over the main window, topmost first, answering
    ''' unsaved-changes questions with No, and ends the ShowDialog the test started (_Shown). A
    ''' window that does not close is hidden and disposed (as StopProgram does), so nothing stays
    ''' open for the next test. Clean-up: never fails, so that it hides no failure of the test.
    ''' </summary>
    Private Sub CloseAll()
        Try
            TestSupport.OnUi(Sub() NoteOpenForms())
            ' Reverse walks OpenForms from the most recently opened form, so nested dialogs are
            ' closed before the forms that own them. ToList takes a snapshot so the closes do not
            ' disturb the loop.
            For Each o As Form In TestSupport.OnUi(Function() Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot _Program.MainForm).Reverse.ToList)
                Try
                    ' Forms that are already hidden or disposed are skipped, because a dialog
                    ' closed by ShowDialog stays in the list until it is disposed.
                    If TestSupport.OnUi(Function() o.IsDisposed OrElse Not o.Visible) Then Continue For
                    If o.GetType.Name = "MessageBoxForm" Then
                        ' A message box left open is dismissed with its last button, without any
                        ' check of its text.
                        TestSupport.OnUi(Sub() o.Controls.OfType(Of Button).Last.PerformClick())
                        Continue For
                    End If
                    ' A form that reloads after a dialog is disabled until the reload ends; closing it
                    ' before that closes it from a nested message loop, which Mono's modal loop misses.
                    TestSupport.WaitUntil(Function() o.Enabled AndAlso Not modGlobal._IsProcessing, "the " & o.GetType.Name & " is idle", 5000)
                    ' Close goes through Answer, so an unsaved-changes question that the close
                    ' raises is answered No and no edit is saved.
                    Answer(Sub() o.Close(), "No")
                    ' The 5000 ms limit bounds how long the clean-up can wait on a form that does
                    ' not close. The catch below then moves on to the next form.
                    TestSupport.WaitUntil(Function() o.IsDisposed OrElse Not o.Visible, "the " & o.GetType.Name & " closes", 5000)
                Catch ex As Exception
                End Try
            Next
            ' This second pass hides and then disposes whatever the first pass could not close, so
            ' that no window is left open over the main window.
            TestSupport.OnUi(Sub()
                                 For Each o As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot _Program.MainForm).Reverse.ToList
                                     o.Hide()
                                     o.Dispose()
                                 Next
                             End Sub)
            ' Ending the ShowDialog call only after its form is gone means that this call no
            ' longer blocks.
            If _Shown IsNot Nothing Then TestSupport.EndOnUi(_Shown)
            TestSupport.OnUi(Sub()
                                 ' The noted forms are disposed from the last one seen back to the
                                 ' first, so dialogs are disposed before the forms that opened
                                 ' them.
                                 For i As Integer = _Seen.Count - 1 To 0 Step -1
                                     DisposeWithOwnedForms(_Seen(i))
                                 Next
                                 ' Forms still owned by the main window are disposed as well,
                                 ' which also covers owned forms that were never noted.
                                 For Each o As Form In _Program.MainForm.OwnedForms.ToList
                                     DisposeWithOwnedForms(o)
                                 Next
                             End Sub)
        Catch ex As Exception
        End Try
        ' These fields are reset outside the Try, so they are cleared even when the clean-up
        ' itself failed.
        _Shown = Nothing
        _Seen.Clear()
    End Sub

    ''' <summary>
    ''' This returns the header row of one requisition, looked up by RefDist, PrRefYear and PrNo.
    ''' </summary>
    Private Shared Function ReqHeader(ByVal prNo As String) As StoreRow
        Return DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", "27", "PrNo", prNo)
    End Function

    ''' <summary>
    ''' The rows are ordered by the numeric value of Seq, so .Last is the latest change order and
    ''' .Count is the number of changes in the history.
    ''' </summary>
    Private Shared Function Changes(ByVal poNo As String) As List(Of StoreRow)
        ' Sorting numerically rather than as text keeps, for example, Seq "10" after Seq "9",
        ' whether or not the stored values are zero-padded.
        Return DataStore.FindAll("po_change", "District", "01", "Year", "27", "PoNo", poNo).OrderBy(Function(x) x.Int("Seq")).ToList
    End Function

    ''' <summary>
    ''' The seq value is matched exactly as it is stored, so callers pass Seq straight from a
    ''' po_change row, for example c("Seq").
    ''' </summary>
    Private Shared Function LogOf(ByVal poNo As String, ByVal seq As String) As List(Of StoreRow)
        Return DataStore.FindAll("po_change_log", "District", "01", "Year", "27", "PoNo", poNo, "Seq", seq)
    End Function

    ''' <summary>A screenshot of the display for a reader (/tmp/chgjobs-NAME.png); none where imagemagick's import is missing.</summary>
    Private Shared Sub Shot(ByVal name As String)
        ' The Shell call waits for the import command to finish. When the command is missing, the
        ' exception is swallowed, so the screenshot is only an aid and never fails a test.
        Try
            Shell("import -window root /tmp/chgjobs-" & name & ".png", AppWinStyle.Hide, True)
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>Opens frmPOInspect on the PO as a user does: the PO screen of the main window lists every PO, and a double-click on the PO's row inspects it.</summary>
    Private Function OpenInspect(ByVal poNo As String) As frmPOInspect
        ' The main window must be idle first. A click on the PO button while a load is still
        ' running would act on a screen that is still changing.
        Dim main As frmMain = _Program.MainForm
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso main.Cursor IsNot Cursors.WaitCursor, "the main window is idle")
        TestSupport.OnUi(Sub()
                             main.tsbPurchaseOrder.PerformClick()
                             ' The range 000001 to 999999 lets the search list every PO, so the PO
                             ' under test is sure to be among the rows.
                             main.TeltanorPurchaseOrderLayout1.txtPOFrom.Text = "000001"
                             main.TeltanorPurchaseOrderLayout1.txtPOTo.Text = "999999"
                             Invoke(main, "LoadSearch")
                         End Sub)
        ' Each row is selected with GoToRow so that POGridSelectedPO and POSelectedFY describe
        ' that row. The loop stops at the first row whose PO number matches and whose year is
        ' "27". If no row matches, the assertion fails.
        Assert.True(TestSupport.OnUi(Function()
                                         For i As Integer = 0 To main.grdPOResults.RowCount - 1
                                             main.grdPOResults.GoToRow(i)
                                             If main.POGridSelectedPO.Trim = poNo AndAlso main.POSelectedFY.Trim = "27" Then Return True
                                         Next
                                         Return False
                                     End Function), "PO " & poNo & " is listed on the PO screen")
        ' The double-click is handed to the grid's handler while the matching row is still
        ' selected. It runs through BeginOnUi because the inspect form it opens is modal, and
        ' _Shown keeps the call so that CloseAll can end it.
        _Shown = TestSupport.BeginOnUi(Sub() Invoke(main, "grdPOResults_MouseDoubleClick", main.grdPOResults, New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0)))
        Dim f As frmPOInspect = WaitForForm(Of frmPOInspect)()
        ' The inspect form is ready only once it is enabled, shows the PO, and the global
        ' _IsProcessing flag has cleared.
        TestSupport.WaitUntil(Function() f.Enabled AndAlso f.txtPONumber.Text.Trim = poNo AndAlso Not modGlobal._IsProcessing, "the inspect form shows PO " & poNo)
        Return f
    End Function

    <Fact>
    Public Sub ItemChangeMadeFromThePOShowsInThePOAndItsHistory()
        Try
            Dim p As frmPOInspect = OpenInspect("000501")
            Dim po As StoreRow = DataStore.Find("po_header", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501")
            ' The PO amount is the sum of PodxAtAmt over all lines of the PO, taken before the
            ' change so the test can compare against it afterwards.
            Dim before As Decimal = POAmount("000501")
            Dim oldQty As Decimal = DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", "0001").Dec("Quantity")
            ' BeginOnUi is used because the change order button opens frmChangeOrder modally over
            ' the inspect form.
            TestSupport.BeginOnUi(Sub() p.tsbChangeOrder.PerformClick())
            Dim f As frmChangeOrder = WaitForForm(Of frmChangeOrder)()
            TestSupport.WaitLoaded(f)
            ' The change-order information (02/01) and history (02/02) of the PO.
            Assert.Equal(po("PohxVeNo").Trim, TestSupport.OnUi(Function() f.txtVendor.Text.Trim))
            Assert.Equal(before, Decimal.Parse(TestSupport.OnUi(Function() f.txtPOTotal.Text), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture))
            ' The history grid has one row for each po_change row of the PO.
            Assert.Equal(Changes("000501").Count, TestSupport.OnUi(Function() f.grdData.RowCount))

            Dim d As frmChangeItem = OpenDialog(Of frmChangeItem)(f.mnuChangeItem)
            TestSupport.WaitUntil(Function() d.txtQuantity.Text.Trim <> "", "the item dialog shows the item")
            Shot("item")
            ' The quantity is written with the invariant culture, so "." is the decimal mark. For
            ' example, an item with 500 gets 300.
            TestSupport.OnUi(Sub() d.txtQuantity.Text = (oldQty - 200D).ToString(Globalization.CultureInfo.InvariantCulture))
            Save(d, d.tsbSave)
            ' The quantity on the requisition line itself is changed, and not only the
            ' change-order record.
            Assert.Equal(oldQty - 200D, DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", "0001").Dec("Quantity"))
            Dim c As StoreRow = Changes("000501").Last
            Assert.Equal("$CITEM", c("TypeCode"))
            ' Single requires exactly one $QTY entry in this change's log. Its from and to values
            ' are the quantity before and after the change.
            Dim log As StoreRow = LogOf("000501", c("Seq")).Single(Function(x) x("Type").Trim = "$QTY")
            Assert.Equal(oldQty, CDec(log("FromValue")))
            Assert.Equal(oldQty - 200D, CDec(log("ToValue")))
            ' The check assumes the item's price is 2.35, so 200 fewer units take 200 × 2.35 =
            ' 470.00 off the PO amount.
            Assert.Equal(before - 200D * 2.35D, POAmount("000501"))
            ' The history grid refills after the dialog closes, so the test waits for it instead
            ' of asserting at once.
            TestSupport.WaitUntil(Function() f.grdData.RowCount = Changes("000501").Count, "the history grid shows the new change")

            ' Back in the PO: it is read again and shows the new total and change order number.
            TestSupport.OnUi(Sub() f.Close())
            ' The change order number is the highest Seq, shown with two digits. For example, a
            ' highest Seq of 3 gives "Change Order: 03".
            TestSupport.WaitUntil(Function() Not f.Visible AndAlso p.Enabled AndAlso Not modGlobal._IsProcessing AndAlso
                                      p.tslChangeOrder.Text = "Change Order: " & Changes("000501").Max(Function(x) x.Int("Seq")).ToString("00"),
                                  "the PO shows its last change order")
            ' "{0:C}" formats in the current culture, which is the same formatting used for the
            ' value that the form's box is compared with.
            Assert.Equal(String.Format("{0:C}", POAmount("000501")), TestSupport.OnUi(Function() p.txtTotalPO.Text))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub AddedItemIsStoredAndRaisesThePOAmount()
        ' f is declared outside the Try so it is in scope across the whole test; CloseAll finds
        ' the form through OpenForms and does not use f.
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim before As Decimal = POAmount("000501")
            ' The number of items before the add is used to check that exactly one item is stored.
            Dim count As Integer = DataStore.FindAll("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106").Count
            Dim d As frmChangeItem = OpenDialog(Of frmChangeItem)(f.mnuAddItem)
            TestSupport.OnUi(Sub()
                                 d.txtDesc.Text = "Laminated covers"
                                 d.txtQuantity.Text = "50"
                                 d.txtUnit.Text = "EA"
                                 d.txtUnitCost.Text = "1.50"
                             End Sub)
            Shot("additem")
            Save(d, d.tsbSave)
            Dim items As List(Of StoreRow) = DataStore.FindAll("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106")
            Assert.Equal(count + 1, items.Count)
            ' The new item is taken to be the line with the highest LineNo.
            Dim added As StoreRow = items.OrderBy(Function(x) x.Int("LineNo")).Last
            Assert.Equal(50D, added.Dec("Quantity"))
            Dim c As StoreRow = Changes("000501").Last
            Assert.Equal("$AITEM", c("TypeCode"))
            Assert.Contains(LogOf("000501", c("Seq")), Function(x) x("Type").Trim = "$IDESC" AndAlso x("ToValue") = "Laminated covers")
            ' 50 units at 1.50 each add 50 × 1.50 = 75.00 to the PO amount.
            Assert.Equal(before + 75D, POAmount("000501"))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ItemDescriptionChangeIsStoredAndLogged()
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim d As frmChangeDescription = OpenDialog(Of frmChangeDescription)(f.mnuChangeDesc)
            ' The dialog shows data only after the server replies, and a filled quantity shows
            ' that the item has loaded.
            TestSupport.WaitUntil(Function() d.txtQuantity.Text.Trim <> "", "the description dialog shows the item")
            TestSupport.OnUi(Sub() d.txtDesc.Text = "Student handbook, 48 pages, saddle stitched")
            Save(d, d.tsbSave)
            ' A description can be stored over several po_req_desc rows of the same item line.
            Dim desc As List(Of StoreRow) = DataStore.FindAll("po_req_desc", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", "0001")
            ' The rows are joined with spaces in Seq order, so a description split over several
            ' rows still compares equal to the text that was typed.
            Assert.Equal("Student handbook, 48 pages, saddle stitched", String.Join(" ", desc.OrderBy(Function(x) x.Int("Seq")).Select(Function(x) x("Desc").Trim)))
            Dim c As StoreRow = Changes("000501").Last
            Assert.Equal("$CDESC", c("TypeCode"))
            ' Only the start of the new value is checked, so the test does not depend on how the
            ' log stores a long description.
            Assert.Contains(LogOf("000501", c("Seq")), Function(x) x("Type").Trim = "$IDESC" AndAlso x("ToValue").StartsWith("Student handbook, 48 pages"))
        Finally
            CloseAll()
        End Try
    End Sub

    ''' <summary>Gives requisition 000106 (PO 000501) one more item (the store as a committed add leaves it), charged to the PO's line 1; returns its line.</summary>
    Private Shared Function NewItem(ByVal qty As Decimal, ByVal price As Decimal, ByVal desc As String) As String
        ' The requisition's current items are needed to number the new line.
        Dim items As List(Of StoreRow) = DataStore.FindAll("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106")
        Dim line As String = (items.Select(Function(x) x.Int("LineNo")).DefaultIfEmpty(0).Max + 1).ToString("0000")
        Dim i As StoreRow = DataStore.NewRow("po_req_item")
        ' Each pair is split on "=", which works because none of these values contains "=".
        For Each kv In {"RefDist=01", "RefYear=27", "PrNo=000106", "Kind=Y", "UnitIssue=EA", "SubjTax=N", "AcctSplit=N", "SkNo=000000", "Asset=N", "DiscountFlag=N"}
            i(kv.Split("="c)(0)) = kv.Split("="c)(1)
        Next
        i("LineNo") = line
        ' ItemNo is given the same number as LineNo.
        i("ItemNo") = line
        i("Quantity") = qty.ToString(Globalization.CultureInfo.InvariantCulture)
        i("Price") = price.ToString(Globalization.CultureInfo.InvariantCulture)
        DataStore.Add("po_req_item", i)
        Dim d As StoreRow = DataStore.NewRow("po_req_desc")
        ' A single description row with Seq "01" holds the whole description.
        d("RefDist") = "01" : d("RefYear") = "27" : d("PrNo") = "000106" : d("LineNo") = line : d("Seq") = "01" : d("Desc") = desc
        DataStore.Add("po_req_desc", d)
        Dim a As StoreRow = DataStore.NewRow("po_req_acct")
        a("RefDist") = "01" : a("RefYear") = "27" : a("PrNo") = "000106" : a("LineNo") = line : a("AcctLine") = "0001" : a("Percent") = "100" : a("Tax") = "0"
        ' Amount is qty × price written with two decimals. For example, 50 × 2 gives "100.00".
        a("Amount") = (qty * price).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
        DataStore.Add("po_req_acct", a)
        DataStore.Update("po_detail", Function(x) x("PohxNo").Trim = "000501" AndAlso x("PohxYear").Trim = "27" AndAlso x.Int("PodxAtLine") = 1,
                         Sub(x) x("PodxAtAmt") = (x.Dec("PodxAtAmt") + qty * price).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
        Return line
    End Function

    Private Shared Function POAmount(ByVal poNo As String) As Decimal
        ' The PO amount is the sum of PodxAtAmt over every po_detail line of the PO. A PO with no
        ' lines gives 0.
        Return DataStore.FindAll("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", poNo).Sum(Function(x) x.Dec("PodxAtAmt"))
    End Function

    <Fact>
    Public Sub DeletedItemIsMarkedAndTakenOffThePO()
        ' The item is added before the Try, so it is in the store before frmChangeOrder reads the
        ' PO.
        Dim line As String = NewItem(50D, 2D, "Bookmarks")
        ' The pointer is the zero-based position of the last item, which is taken to be the row
        ' that NewItem has just added.
        Dim pointer As Integer = DataStore.FindAll("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106").Count - 1
        Dim before As Decimal = POAmount("000501")
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            ' Only the start of the confirmation question is compared, because the rest of the
            ' text depends on the item.
            Assert.StartsWith("Are you sure you want to delete the following item(s)", DeleteItem(f, pointer))
            ' A deleted item keeps its row and is marked with Status "D".
            Assert.Equal("D", DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", line)("Status"))
            Dim c As StoreRow = Changes("000501").Last
            Assert.Equal("$DITEM", c("TypeCode"))
            Assert.Contains(LogOf("000501", c("Seq")), Function(x) x("Type").Trim = "$IDESC" AndAlso x("FromValue") = "Bookmarks")
            ' The item cost 50 × 2 = 100.00, so the PO amount drops by exactly that.
            Assert.Equal(before - 100D, POAmount("000501"))
        Finally
            CloseAll()
        End Try
        ' The requisition search and its PO quick view leave the deleted item out of the amount, as the PO does.
        Dim main As frmMain = _Program.MainForm
        ' These checks run after CloseAll, when the change-order windows are closed and the main
        ' window is free for the requisition search.
        TestSupport.FindRequisitions(main, "000106", "000106")
        TestSupport.OnUi(Sub() main.mnuPOQuickView.PerformClick())
        ' The expected text uses the grid's format. For example, 1234.5 is shown as "1,234.50".
        Dim amount As String = POAmount("000501").ToString("#,##0.00", Globalization.CultureInfo.InvariantCulture)
        ' The amount is read from column 6 of the first result row, which is the only requisition
        ' in the range 000106 to 000106.
        Assert.Equal(amount, TestSupport.OnUi(Function() CStr(main.grdReqResults.GetCellValue(6, 0)).Trim))
        Dim text As String = TestSupport.QuickViewText()
        Assert.Contains("Amount: " & amount, text)
        Assert.DoesNotContain("Bookmarks", text)
        ' The item count in column 9 must count only items whose Status is not "D".
        Dim live As Integer = DataStore.FindAll("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106").Where(Function(x) x("Status").Trim <> "D").Count
        Assert.Equal(live.ToString, TestSupport.OnUi(Function() CStr(main.grdReqResults.GetCellValue(9, 0)).Trim))
    End Sub

    ''' <summary>Deletes the item at the pointer in the change order's delete dialog and saves, answering Yes; returns the first question asked.</summary>
    Private Function DeleteItem(ByVal f As frmChangeOrder, ByVal pointer As Integer) As String
        ' The delete dialog is opened from frmChangeOrder, which stays open and is the owner the
        ' dialog returns to.
        Dim d As frmChangeDelete = OpenDialog(Of frmChangeDelete)(f.mnuDeleteItem)
        TestSupport.OnUi(Sub()
                             ' ItemPointer selects which item the delete button acts on. It is the
                             ' zero-based position that the caller works out.
                             d.ItemPointer = pointer
                             d.tsbDeleteItem.PerformClick()
                         End Sub)
        ' The first box, the confirmation, is answered Yes, and every later box is answered No.
        ' msgs(0) throws when no box appeared at all.
        Dim msgs As List(Of String) = Answers(Sub() d.tsbSave.PerformClick(), "Yes", "No")
        ' Closing the dialog is part of a successful delete, so the test waits for it before it
        ' reads the store.
        TestSupport.WaitUntil(Function() d.IsDisposed OrElse Not d.Visible, "the delete dialog closes after saving")
        Return msgs(0)
    End Function

    <Fact>
    Public Sub DeletedItemTakesItsAmountOffTheLineChangeAccountMovedItTo()
        ' An item charging 400.00 to line 1, of which Change Account moves 150.00 to another account.
        Const target As String = "014200001100"
        ' The item costs 40 × 10 = 400.00.
        NewItem(40D, 10D, "Posters")
        Dim pointer As Integer = DataStore.FindAll("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106").Count - 1
        Dim before As Decimal = POAmount("000501"), targetEnc As Decimal = Encumbered(target)
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim d As frmChangeAccount = OpenDialog(Of frmChangeAccount)(f.mnuAccounts)
            Dim row As Integer = AccountRow(d, 1)
            TestSupport.OnUi(Sub()
                                 ' Column 5 takes the target account written with dashes. The
                                 ' stored account has no dashes, as the const target shows.
                                 d.grdMain.SetCellValue(5, row, "01-4200-001-100")
                                 ' Column 6 takes the amount to move. Here 150.00 of the line goes
                                 ' to the target account.
                                 d.grdMain.SetCellValue(6, row, 150D)
                             End Sub)
            Save(d, d.tsbSave)
            ' The encumbrance of the target account rises by the 150.00 that was moved.
            Assert.Equal(targetEnc + 150D, Encumbered(target))
            DeleteItem(f, pointer)
            ' The PO loses the item's 400.00, the 150.00 of it from the other account's line.
            Assert.Equal(before - 400D, POAmount("000501"))
            Assert.Equal(targetEnc, Encumbered(target))
        Finally
            CloseAll()
        End Try
    End Sub

    Private Shared Function Encumbered(ByVal account As String) As Decimal
        ' The lookup uses District "01" and Year "27". The account must exist in the store, or
        ' .Dec is called on Nothing.
        Return DataStore.Find("account", "District", "01", "Year", "27", "Account", account).Dec("Encumbered")
    End Function

    <Fact>
    Public Sub AccountOfALineIsReplacedAndTheEncumbranceMoves()
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim line As StoreRow = DataStore.Find("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501", "PodxAtLine", "0001")
            ' Amount, account and encumbrances are read before the dialog opens, so the asserts
            ' compare against the values from before the change.
            Dim amount As Decimal = line.Dec("PodxAtAmt")
            Dim oldAccount As String = line("PodxAtAcctclass").Trim
            Dim oldEnc As Decimal = Encumbered(oldAccount), newEnc As Decimal = Encumbered("014100001100")
            Dim d As frmChangeAccount = OpenDialog(Of frmChangeAccount)(f.mnuAccounts)
            Dim row As Integer = AccountRow(d, 1)
            ' Only the account is changed and the amount column is left alone, so the whole line
            ' moves to the new account.
            TestSupport.OnUi(Sub() d.grdMain.SetCellValue(5, row, "01-4100-001-100"))
            Shot("accounts")
            Save(d, d.tsbSave)
            Assert.Equal("014100001100", DataStore.Find("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501", "PodxAtLine", "0001")("PodxAtAcctclass"))
            ' The old account loses the full amount of the line, and the new account gains the
            ' same amount.
            Assert.Equal(oldEnc - amount, Encumbered(oldAccount))
            Assert.Equal(newEnc + amount, Encumbered("014100001100"))
            Dim c As StoreRow = Changes("000501").Last
            Assert.Equal("$ACCTS", c("TypeCode"))
            ' The log entry has the old account as its from value and the new account as its to
            ' value.
            Assert.Contains(LogOf("000501", c("Seq")), Function(x) x("FromValue") = oldAccount AndAlso x("ToValue") = "014100001100")
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub MergeSourceItemIsInspectedFromTheMergeList()
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim m As frmChangeMerge = OpenDialog(Of frmChangeMerge)(f.mnuMerge)
            ' The harmless mistake: a requisition that does not exist.
            TestSupport.OnUi(Sub()
                                 ' Requisition 999999 is taken to be absent from the store, so the
                                 ' search is expected to find nothing. The PO number is cleared so
                                 ' that only the requisition is searched.
                                 m.txtReqNum.Text = "999999"
                                 m.txtPONumber.Text = ""
                             End Sub)
            Assert.Equal("No records were found for the entered Req/PO Number.", Answer(Sub() m.tsbProcess.PerformClick(), "OK"))
            ' After a search that finds nothing, the item grid stays hidden.
            Assert.False(TestSupport.OnUi(Function() m.grdMain.Visible))
            TestSupport.OnUi(Sub() m.txtReqNum.Text = "000110")
            Assert.Equal("", Answer(Sub() m.tsbProcess.PerformClick(), "OK"))
            ' Requisition 000110 has two items in the store, and the grid must list both of them.
            TestSupport.WaitUntil(Function() m.grdMain.Visible AndAlso m.grdMain.RowCount = 2, "the merge dialog lists the source requisition's items")
            ' Row 1 is the second item, and Inspect opens it.
            TestSupport.OnUi(Sub() m.grdMain.GoToRow(1))
            Dim d As frmChangeMergeItem = OpenDialog(Of frmChangeMergeItem)(m.tsbInspect)
            Assert.Equal("Safety goggles, indirect vent", TestSupport.OnUi(Function() d.txtDesc.Text.Trim))
            ' CDec parses the box with the current culture.
            Assert.Equal(8D, TestSupport.OnUi(Function() CDec(d.txtQuantity.Text)))
            ' First moves the inspect dialog to the source's first item. The wait checks both the
            ' description and the item number "1".
            TestSupport.OnUi(Sub() d.tsbFirst.PerformClick())
            TestSupport.WaitUntil(Function() d.txtDesc.Text.Trim = "Nitrile gloves, medium, 100 a pack" AndAlso d.txtItem.Text.Trim = "1", "the first item of the source shows")
            Assert.Equal(20D, TestSupport.OnUi(Function() CDec(d.txtQuantity.Text)))
            Assert.Equal(14.25D, TestSupport.OnUi(Function() CDec(d.txtUnitCost.Text)))
            Shot("mergeitem")
            ' Read only: nothing of the source changes.
            Assert.Equal("20", DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000110", "LineNo", "0001")("Quantity").Trim)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub MergeDialogKeepsItsTitleWhenItsStatusPanelRepaints()
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim m As frmChangeMerge = OpenDialog(Of frmChangeMerge)(f.mnuMerge)
            ' The message panel sets the caption again on each paint: it stays the merge dialog's.
            TestSupport.OnUi(Sub()
                                 ' Refresh forces the status strip to repaint, and DoEvents runs
                                 ' that paint before the title is read.
                                 m.ssStatus.Refresh()
                                 Application.DoEvents()
                             End Sub)
            ' Only the start of the title is checked, since the rest of it can vary.
            Assert.StartsWith("Merge Items - ", TestSupport.OnUi(Function() m.Text))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub EffectiveDateMustBeInTheFiscalYearAndNotBeforeTheLastChange()
        ' A change dated 10/01/2026 after the PO's first change (08/15/2026).
        Dim h As StoreRow = DataStore.NewRow("po_change")
        ' Each pair is split on "="; none of these values contains "=".
        For Each kv In {"District=01", "Year=27", "PoNo=000501", "FY=2027", "ChangeDate=20261001", "TypeCode=$HEADR", "TypeDesc=Header Change", "UserName=JBUYER", "Desc1=Ship to the annex"}
            h(kv.Split("="c)(0)) = kv.Split("="c)(1)
        Next
        ' The new Seq is one more than the highest so far, with two digits. For example, a highest
        ' Seq of 1 gives "02".
        h("Seq") = (Changes("000501").Max(Function(x) x.Int("Seq")) + 1).ToString("00")
        DataStore.Add("po_change", h)
        ' The number of changes, counted after the extra row was added, is what the store must
        ' still hold at the end.
        Dim count As Integer = Changes("000501").Count
        Dim qty As String = DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", "0001")("Quantity")
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            ' The form's own checks: no dialog opens.
            TestSupport.OnUi(Sub() f.dtpEffectiveDate.Value = #6/30/2026#)
            Assert.Equal("The date must be in the current fiscal year.", Answer(Sub() f.mnuChangeItem.PerformClick(), "OK"))
            ' 08/01/2026 is before the first change (08/15/2026), which the form does check.
            TestSupport.OnUi(Sub() f.dtpEffectiveDate.Value = #8/1/2026#)
            Assert.Equal("The Effective Date cannot be before the last Changed Date in the Previous Changes.", Answer(Sub() f.mnuChangeItem.PerformClick(), "OK"))
            Assert.False(TestSupport.OnUi(Function() Application.OpenForms.OfType(Of frmChangeItem).Any))
            ' The form compares with the first change only; the server refuses a date before the later one.
            TestSupport.OnUi(Sub() f.dtpEffectiveDate.Value = #9/1/2026#)
            Dim d As frmChangeItem = OpenDialog(Of frmChangeItem)(f.mnuChangeItem)
            TestSupport.WaitUntil(Function() d.txtQuantity.Text.Trim <> "", "the item dialog shows the item")
            TestSupport.OnUi(Sub() d.txtQuantity.Text = "900")
            Dim msg As String = Answer(Sub() d.tsbSave.PerformClick(), "OK")
            ' The dates are stored as yyyymmdd, so the text maximum is also the latest date.
            Dim last As String = Changes("000501").Max(Function(x) x("ChangeDate").Trim)
            ' The stored date is rearranged to mm/dd/yyyy. For example, "20261001" becomes
            ' "10/01/2026".
            Assert.Contains("The effective date cannot be before the last change (" & last.Substring(4, 2) & "/" & last.Substring(6, 2) & "/" & last.Substring(0, 4) & ")", msg)
            Assert.True(TestSupport.OnUi(Function() d.Visible), "the item dialog stays open")
            ' A refused save stores neither a change row nor a new quantity.
            Assert.Equal(count, Changes("000501").Count)
            Assert.Equal(qty, DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", "0001")("Quantity"))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ItemWithoutAQuantityIsRefusedAndNothingIsStored()
        Dim count As Integer = Changes("000501").Count
        Dim qty As String = DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", "0001")("Quantity")
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim d As frmChangeItem = OpenDialog(Of frmChangeItem)(f.mnuChangeItem)
            TestSupport.WaitUntil(Function() d.txtQuantity.Text.Trim <> "", "the item dialog shows the item")
            ' An empty quantity is caught by the form before anything is sent.
            TestSupport.OnUi(Sub() d.txtQuantity.Text = "")
            Assert.Equal("A quantity must be entered.", Answer(Sub() d.tsbSave.PerformClick(), "OK"))
            ' Zero passes the form; the server refuses it.
            TestSupport.OnUi(Sub() d.txtQuantity.Text = "0")
            ' The server's refusal reaches the user as a message box that starts with "Error:".
            Assert.Contains("Error: Item 0001: the quantity must be greater than zero", Answer(Sub() d.tsbSave.PerformClick(), "OK"))
            Assert.True(TestSupport.OnUi(Function() d.Visible), "the item dialog stays open")
            Assert.Equal(count, Changes("000501").Count)
            Assert.Equal(qty, DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", "0001")("Quantity"))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub PartOfALineMovesToAnotherAccountOnANewLine()
        ' The target account is written here without dashes, as it is stored.
        Const target As String = "014300009300"
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim line As StoreRow = DataStore.Find("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501", "PodxAtLine", "0001")
            Dim amount As Decimal = line.Dec("PodxAtAmt")
            Dim account As String = line("PodxAtAcctclass").Trim
            Dim enc As Decimal = Encumbered(account), targetEnc As Decimal = Encumbered(target)
            ' The number of PO lines is counted first, so the test can check that the refused
            ' saves add no line and the good save adds exactly one.
            Dim lines As Integer = DataStore.FindAll("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501").Count
            Dim d As frmChangeAccount = OpenDialog(Of frmChangeAccount)(f.mnuAccounts)
            Dim row As Integer = AccountRow(d, 1)
            ' The harmless mistakes: an account purchase orders may not charge, more than the line's balance.
            TestSupport.OnUi(Sub() d.grdMain.SetCellValue(5, row, "03-6200-009-500"))
            Assert.EndsWith("used on requisitions or purchase orders.", Answer(Sub() d.tsbSave.PerformClick(), "OK"))
            TestSupport.OnUi(Sub()
                                 ' EndEdit commits any cell edit still open before the next values
                                 ' are set, so the grid does not keep an old value.
                                 d.grdMain.EndEdit()
                                 d.grdMain.SetCellValue(5, row, "01-4300-009-300")
                                 ' The amount + 1 is more than the line's balance, which makes the
                                 ' save refuse it.
                                 d.grdMain.SetCellValue(6, row, amount + 1D)
                             End Sub)
            Assert.EndsWith(": the amount must be greater than zero and not more than the line's balance.", Answer(Sub() d.tsbSave.PerformClick(), "OK"))
            ' Neither refusal has added a PO line.
            Assert.Equal(lines, DataStore.FindAll("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501").Count)
            ' Less than the whole line: the amount moves to a new line of the other account.
            TestSupport.OnUi(Sub()
                                 d.grdMain.EndEdit()
                                 ' 100.00 is less than the whole line, on the assumption that the
                                 ' line holds more than 100.00. Moving less than the whole line
                                 ' makes a new line instead of re-accounting the old one.
                                 d.grdMain.SetCellValue(6, row, 100D)
                             End Sub)
            Save(d, d.tsbSave)
            Assert.Equal(amount - 100D, DataStore.Find("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501", "PodxAtLine", "0001").Dec("PodxAtAmt"))
            ' Single requires exactly one line of the PO on the target account.
            Dim moved As StoreRow = DataStore.FindAll("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501").Single(Function(x) x("PodxAtAcctclass").Trim = target)
            Assert.Equal(100D, moved.Dec("PodxAtAmt"))
            Assert.Equal(lines + 1, DataStore.FindAll("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501").Count)
            Assert.Equal(enc - 100D, Encumbered(account))
            Assert.Equal(targetEnc + 100D, Encumbered(target))
            Dim c As StoreRow = Changes("000501").Last
            Assert.Equal("$ACCTS", c("TypeCode"))
            ' The Amount Moved entry's to value starts with the target account.
            Assert.Contains(LogOf("000501", c("Seq")), Function(x) x("Description").Trim = "Amount Moved" AndAlso x("ToValue").StartsWith(target))
        Finally
            CloseAll()
        End Try
    End Sub

    ''' <summary>The row of the account dialog's grid that lists the PO line, once the dialog has listed the lines.</summary>
    Private Shared Function AccountRow(ByVal d As frmChangeAccount, ByVal lineNo As Integer) As Integer
        ' The row found inside the wait is kept in this variable, so the caller gets its index
        ' after the wait.
        Dim row As Integer = -1
        TestSupport.WaitUntil(Function()
                                  For i As Integer = 0 To d.grdMain.RowCount - 1
                                      ' Val reads the leading number from column 0, so a value
                                      ' such as "0001" or "1" matches lineNo 1.
                                      If CInt(Val(CStr(d.grdMain.GetCellValue(0, i)))) = lineNo Then row = i : Return True
                                  Next
                                  Return False
                              End Function, "the account dialog lists line " & lineNo)
        Return row
    End Function

    <Fact>
    Public Sub ItemMergedFromAnotherRequisitionJoinsThePO()
        Dim before As Decimal = POAmount("000501")
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim d As frmChangeMerge = OpenDialog(Of frmChangeMerge)(f.mnuMerge)
            TestSupport.OnUi(Sub()
                                 d.txtReqNum.Text = "000110"
                                 d.txtPONumber.Text = ""
                             End Sub)
            ' An empty string means the search showed no message box.
            Assert.Equal("", Answer(Sub() d.tsbProcess.PerformClick(), "OK"))
            TestSupport.WaitUntil(Function() d.grdMain.Visible AndAlso d.grdMain.RowCount = 2, "the merge dialog lists the source requisition's items")
            ' The user ticks the first item's Select box with the mouse: Save is offered.
            TestSupport.OnUi(Sub()
                                 ' The point is the middle of the Select cell of row 0. Integer
                                 ' division is used: a rectangle at X 0, Y 22, 40 wide and 20 high
                                 ' gives the point (20, 32).
                                 Dim r As Rectangle = d.grdMain.GetCellDisplayRectangle(0, 0, False)
                                 Dim click As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
                                 ' The grid's mouse handlers are called in the order a real click
                                 ' raises them, so the grid handles the tick as it would a user's
                                 ' click.
                                 For Each handler As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                                     Invoke(d.grdMain, handler, click)
                                 Next
                             End Sub)
            Assert.True(TestSupport.OnUi(Function() d.tsbSave.Enabled), "ticking one item enables Save")
            ' With "N" chosen, the source items are not deleted, which the status check at the end
            ' relies on.
            TestSupport.OnUi(Sub() d.cboDelete.SelectedValue = "N")
            Shot("merge")
            Save(d, d.tsbSave)
            Dim items As List(Of StoreRow) = DataStore.FindAll("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106")
            Dim merged As StoreRow = items.OrderBy(Function(x) x.Int("LineNo")).Last
            Assert.Equal(20D, merged.Dec("Quantity"))
            ' The merged item adds 20 × 14.25 = 285.00 to the PO amount.
            Assert.Equal(before + 285D, POAmount("000501"))
            Dim c As StoreRow = Changes("000501").Last
            Assert.Equal("$MERGE", c("TypeCode"))
            Assert.Contains(LogOf("000501", c("Seq")), Function(x) x("Type").Trim = "$PRINT" AndAlso x("FromValue").Contains("RQ 000110 item 0001"))
            ' Both items of requisition 000110 keep a blank Status, so the merge copied the item
            ' and did not remove it from its source.
            Assert.Equal(2, DataStore.FindAll("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000110").Where(Function(x) x("Status").Trim = "").Count)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub CancelThenUncancelPutsThePOBack()
        ' What the PO's accounts hold encumbered, over all its lines.
        Dim accounts As List(Of String) = DataStore.FindAll("po_detail", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501").Select(Function(x) x("PodxAtAcctclass").Trim).Distinct.ToList
        ' The total encumbrance of these accounts is taken before the cancel, so the test can
        ' compare against it afterwards.
        Dim enc As Decimal = accounts.Sum(Function(a) Encumbered(a))
        Dim amount As Decimal = POAmount("000501")
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim d As frmChangeCancel = OpenDialog(Of frmChangeCancel)(f.mnuCancel)
            TestSupport.WaitUntil(Function() d.txtReqNum.Text.Trim = "000106" AndAlso d.Enabled, "the cancel dialog shows the requisition")
            ' The harmless mistake: saving without choosing Yes.
            Assert.Equal("You must select Yes before the cancel can be performed.", Answer(Sub() d.tsbSave.PerformClick(), "OK"))
            ' Removing "R" lets the check pass whether the status is blank or "R", the value that
            ' an uncancel stores.
            Assert.Equal("", ReqHeader("000106")("Status").Trim.Replace("R", ""))
            TestSupport.OnUi(Sub()
                                 d.cboCancel.SelectedValue = "Y"
                                 d.txtCancelDesc.Text = "Printer closed"
                             End Sub)
            Save(d, d.tsbSave)
            Assert.Equal("C", ReqHeader("000106")("Status"))
            ' The cancel takes the whole PO amount off the accounts' total encumbrance.
            Assert.Equal(enc - amount, accounts.Sum(Function(a) Encumbered(a)))
            Assert.Equal("$CANXL", Changes("000501").Last()("TypeCode"))
            ' The menus are checked until a cancelled PO offers only the uncancel. The cancel and
            ' item change items must be disabled.
            TestSupport.WaitUntil(Function() f.mnuUncancel.Enabled AndAlso Not f.mnuCancel.Enabled AndAlso Not f.mnuChangeItem.Enabled, "a cancelled PO offers only the uncancel")

            Dim u As frmChangeUncancel = OpenDialog(Of frmChangeUncancel)(f.mnuUncancel)
            TestSupport.WaitUntil(Function() u.txtReqNum.Text.Trim = "000106" AndAlso u.Enabled, "the uncancel dialog shows the requisition")
            ' The uncancel needs the same Yes choice before it can be saved.
            TestSupport.OnUi(Sub() u.cboCancel.SelectedValue = "Y")
            Save(u, u.tsbSave)
            Assert.Equal("R", ReqHeader("000106")("Status"))
            ' The uncancel puts back every amount the cancel removed.
            Assert.Equal(enc, accounts.Sum(Function(a) Encumbered(a)))
            Assert.Equal("$UNCXL", Changes("000501").Last()("TypeCode"))
            ' Cancel and item change are enabled again.
            TestSupport.WaitUntil(Function() f.mnuCancel.Enabled AndAlso f.mnuChangeItem.Enabled, "the PO can be changed again")
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ChangeDetailListsTheHistoryWithItsLog()
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim d As frmChangeDetail = OpenDialog(Of frmChangeDetail)(f.tsbDetail)
            TestSupport.WaitUntil(Function() d.lstData.Items.Count > 0, "the detail lists the changes")
            Dim lines As List(Of String) = TestSupport.OnUi(Function() d.lstData.Items.Cast(Of Object).Select(Function(x) CStr(x)).ToList)
            ' The detail lines have fixed columns: the sequence, then the date, then the rest. The
            ' check reads the start of the line and pieces of text from within it.
            Assert.Contains(lines, Function(x) x.StartsWith("01    08/15/2026 ") AndAlso x.Contains(" 001 JBUYER   Header Change") AndAlso x.Contains("Delivery moved up at the"))
            Assert.Contains(lines, Function(x) x.Contains("Chg: Delivery Date") AndAlso x.Contains("From: 09/15/2026"))
            Assert.Contains(lines, Function(x) x.Contains("To: 09/01/2026"))
            Assert.Equal("000501", TestSupport.OnUi(Function() d.lblPONo.Text.Trim))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ChangeHistoryOfAPOListsItsChanges()
        Try
            _Shown = TestSupport.BeginOnUi(Sub()
                                               ' The history form is given its keys as strings, in
                                               ' the order shown, and it is opened on its own,
                                               ' outside frmChangeOrder.
                                               Dim h As New frmChangeHistory("001", "2027", "000501", "000106")
                                               h.ShowDialog(_Program.MainForm)
                                           End Sub)
            Dim d As frmChangeHistory = WaitForForm(Of frmChangeHistory)()
            ' The grid must list one row for each change of the PO.
            TestSupport.WaitUntil(Function() d.grdData.RowCount = Changes("000501").Count, "the history lists every change of the PO")
            ' Column 5 of the first row holds the description of change 01.
            Assert.Equal("Header Change", TestSupport.OnUi(Function() CStr(d.grdData.GetCellValue(5, 0)).Trim))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ResetPrintDateClearsThePrintedChangesThenFindsNone()
        ' The first change is marked as printed before the form opens, so the reset form finds
        ' exactly one printed change order.
        DataStore.Update("po_change", Function(x) x("PoNo").Trim = "000501" AndAlso x.Int("Seq") = 1, Sub(x) x("DatePrinted") = "20260820")
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            ' BeginOnUi is used because the reset form opens modally.
            TestSupport.BeginOnUi(Sub() f.mnuResetPrintDate.PerformClick())
            Dim r As frmChangeResetPrint = WaitForForm(Of frmChangeResetPrint)()
            TestSupport.WaitUntil(Function() r.grdData.RowCount = 1, "the printed change order is listed")
            TestSupport.OnUi(Sub() r.tsbReset.PerformClick())
            TestSupport.WaitUntil(Function() r.IsDisposed OrElse Not r.Visible, "the reset form closes")
            ' The reset clears DatePrinted to "".
            Assert.Equal("", DataStore.Find("po_change", "District", "01", "Year", "27", "PoNo", "000501", "Seq", "01")("DatePrinted"))
            ' Column 2 of the history grid shows the print date, and it becomes blank once the
            ' form has reloaded.
            TestSupport.WaitUntil(Function() CStr(f.grdData.GetCellValue(2, 0)).Trim = "", "the history shows the change as not printed")
            ' Nothing is printed now: the form says so and closes.
            Dim msg As String = Answer(Sub() f.mnuResetPrintDate.PerformClick(), "OK")
            Assert.StartsWith("Error: No previously printed PO Change Orders found to reset for", msg)
            TestSupport.WaitUntil(Function() Not Application.OpenForms.OfType(Of frmChangeResetPrint).Any(Function(x) x.Visible), "the reset form closes")
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub FormsToVendorInChangeOrderModeFindTheChangeOrderForms()
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim d As frmPDFSearch = OpenDialog(Of frmPDFSearch)(f.mnuPOCOPDFSearch)
            ' Searching with no PO number is refused before any search runs.
            Assert.Equal("A PO number must be entered.", Answer(Sub() d.tsbSearch.PerformClick(), "OK"))
            ' Only "501" is typed, yet the search finds the forms stored under "000501".
            TestSupport.OnUi(Sub() d.txtPONumber.Text = "501")
            Assert.Equal("", Answer(Sub() d.tsbSearch.PerformClick(), "OK"))
            ' Only rows with RecType "C" are the change-order forms of the PO.
            Dim forms As List(Of StoreRow) = DataStore.FindAll("po_forms", "District", "01", "Year", "27", "PONo", "000501", "RecType", "C")
            TestSupport.WaitUntil(Function() d.grdMain.RowCount = forms.Count, "the change order forms of the PO are listed")
            ' Column 2 of the first grid row matches the description of the first stored form.
            Assert.Equal(forms(0)("Description"), TestSupport.OnUi(Function() CStr(d.grdMain.GetCellValue(2, 0)).Trim))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub AttachmentDescriptionIsChanged()
        Try
            _Shown = TestSupport.BeginOnUi(Sub()
                                               ' The form is given the attachment's DocID and its
                                               ' current description.
                                               Dim u As New frmUploadChgDesc("000000102", "Printer's proof of the handbook")
                                               u.ShowDialog(_Program.MainForm)
                                           End Sub)
            Dim d As frmUploadChgDesc = WaitForForm(Of frmUploadChgDesc)()
            TestSupport.WaitUntil(Function() d.txtDesc.Text = "Printer's proof of the handbook", "the form shows the description")
            ' A description made only of spaces counts as empty.
            TestSupport.OnUi(Sub() d.txtDesc.Text = "   ")
            Assert.Equal("A description must be entered.", Answer(Sub() d.tsbSave.PerformClick(), "OK"))
            TestSupport.OnUi(Sub() d.txtDesc.Text = "Second proof, approved")
            Assert.Equal("", Answer(Sub() d.tsbSave.PerformClick(), "OK"))
            TestSupport.WaitUntil(Function() d.IsDisposed OrElse Not d.Visible, "the form closes after saving")
            ' The new description is stored on the attachment row that has that DocID.
            Assert.Equal("Second proof, approved", DataStore.Find("attachments", "DocID", "000000102")("Description"))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub HeaderChangeThenItemChangeInOneWindowAreStored()
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            ' The note typed on frmChangeOrder becomes Desc1 of the change that the header dialog
            ' saves.
            TestSupport.OnUi(Sub() f.txtNote.Text = "Handbook title corrected")
            Dim h As frmChangeHeader = OpenDialog(Of frmChangeHeader)(f.mnuHeaderData)
            TestSupport.WaitUntil(Function() h.txtReqNum.Text.Trim = "000106" AndAlso h.Enabled, "the header dialog shows the requisition")
            Assert.Equal("000501", TestSupport.OnUi(Function() h.txtPONumber.Text.Trim))
            ' The PO's vendor (000499) is no longer used, so the change moves the PO to vendor 000101 too.
            TestSupport.OnUi(Sub()
                                 h.txtDescription.Text = "Student handbooks, two colors"
                                 h.txtVendor.Text = "101"
                                 ' Setting Text alone does not raise Validated, so the handler is
                                 ' called directly to make the dialog check and take the new
                                 ' vendor.
                                 Invoke(h, "txtVendor_Validated", h.txtVendor, EventArgs.Empty)
                                 ' The terms typed as "/2" are the district's PXTRM2 text.
                                 h.txtTerms.Text = ""
                                 TypeKeys(h.txtTerms, "/2")
                             End Sub)
            ' PXTRM2 is read from program_options for district 01, so the test compares against
            ' whatever text the store holds.
            Dim terms As String = DataStore.Find("program_options", "District", "01", "Program", "PXTRM2")("Data")
            TestSupport.WaitUntil(Function() h.txtTerms.Text.Trim = terms, "the terms box shows the PXTRM2 text")
            Shot("header")
            Save(h, h.tsbSave)
            Dim po As StoreRow = DataStore.Find("po_header", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501")
            Assert.Equal("Student handbooks, two colors", ReqHeader("000106")("BoardDesc"))
            Assert.Equal("Student handbooks, two colors", po("PohxDesc"))
            Assert.Equal("000101", po("PohxVeNo"))
            ' The terms are stored on the requisition's po_req_addtl row.
            Assert.Equal(terms, DataStore.Find("po_req_addtl", "RefDist", "01", "GlplRefYear", "27", "GlplNo", "000106")("GlplTerms"))
            Dim c As StoreRow = Changes("000501").Last
            Assert.Equal("$HEADR", c("TypeCode"))
            Assert.Equal("Handbook title corrected", c("Desc1"))
            Dim log As StoreRow = LogOf("000501", c("Seq")).Single(Function(x) x("Type").Trim = "$DESC")
            ' The $DESC log entry keeps the old description as its from value.
            Assert.Equal("Printing of student handbooks", log("FromValue"))
            TestSupport.WaitUntil(Function() f.grdData.RowCount = Changes("000501").Count, "the history grid shows the new change")
            Shot("header-after")

            ' The next change in the same window: the item change is sent and stored too.
            Dim qty As Decimal = DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", "0001").Dec("Quantity") - 100D
            Dim d As frmChangeItem = OpenDialog(Of frmChangeItem)(f.mnuChangeItem)
            TestSupport.WaitUntil(Function() d.txtQuantity.Text.Trim <> "", "the item dialog shows the item")
            TestSupport.OnUi(Sub() d.txtQuantity.Text = qty.ToString(Globalization.CultureInfo.InvariantCulture))
            Save(d, d.tsbSave)
            Assert.Equal(qty, DataStore.Find("po_req_item", "RefDist", "01", "RefYear", "27", "PrNo", "000106", "LineNo", "0001").Dec("Quantity"))
            Assert.Equal("$CITEM", Changes("000501").Last()("TypeCode"))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub HeaderDialogClosedUntouchedAsksNothing()
        Dim count As Integer = Changes("000501").Count
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim h As frmChangeHeader = OpenDialog(Of frmChangeHeader)(f.mnuHeaderData)
            TestSupport.WaitUntil(Function() h.txtReqNum.Text.Trim = "000106" AndAlso h.Enabled, "the header dialog shows the requisition")
            ' The close is answered Yes in case a question appears, but the test expects none: an
            ' untouched dialog closes without asking anything.
            Assert.Equal("", Answer(Sub() h.tsbClose.PerformClick(), "Yes"))
            TestSupport.WaitUntil(Function() h.IsDisposed OrElse Not h.Visible, "the header dialog closes")
            ' Closing the dialog stores no change.
            Assert.Equal(count, Changes("000501").Count)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub HeaderWithAnUnknownOrDeletedVendorIsRefused()
        Dim count As Integer = Changes("000501").Count
        Dim vendor As String = DataStore.Find("po_header", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501")("PohxVeNo")
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim h As frmChangeHeader = OpenDialog(Of frmChangeHeader)(f.mnuHeaderData)
            TestSupport.WaitUntil(Function() h.txtReqNum.Text.Trim = "000106" AndAlso h.Enabled, "the header dialog shows the requisition")
            TestSupport.OnUi(Sub() h.txtDescription.Text = "Student handbooks, revised")
            ' Vendor 000499 is marked deleted.
            TestSupport.OnUi(Sub() h.txtVendor.Text = "499")
            ' Every box is answered OK, and the list must contain the deleted-vendor message.
            Assert.Contains("The Vendor is not valid, it is deleted.", Answers(Sub() h.tsbSave.PerformClick(), "OK"))
            ' No vendor 999998: the server says so, and the form refuses it.
            TestSupport.OnUi(Sub() h.txtVendor.Text = "999998")
            ' Vendor 999998 is taken to be absent from the store. More than one box may appear,
            ' and the form's own message must be among them.
            Dim msgs As List(Of String) = Answers(Sub() h.tsbSave.PerformClick(), "OK")
            Assert.Contains("A valid vendor must be entered.", msgs)
            Assert.True(TestSupport.OnUi(Function() h.Visible), "the header dialog stays open")
            Assert.Equal(count, Changes("000501").Count)
            ' The vendor on the PO header is still the original one.
            Assert.Equal(vendor, DataStore.Find("po_header", "PohxDist", "01", "PohxYear", "27", "PohxNo", "000501")("PohxVeNo"))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub HeaderVendorIsChosenInTheVendorLookup()
        Dim f As frmChangeOrder = Nothing
        Try
            f = OpenChangeOrder("000501")
            Dim h As frmChangeHeader = OpenDialog(Of frmChangeHeader)(f.mnuHeaderData)
            TestSupport.WaitUntil(Function() h.txtReqNum.Text.Trim = "000106" AndAlso h.Enabled, "the header dialog shows the requisition")
            TestSupport.OnUi(Sub() h.btnVendorLookup.PerformClick())
            Dim lookup As Form = Nothing
            TestSupport.WaitUntil(Function()
                                      ' The lookup is found by its type name and must be visible.
                                      lookup = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = "VendorLookupForm" AndAlso x.Visible)
                                      Return lookup IsNot Nothing
                                  End Function, "the vendor lookup opens")
            ' The user picks vendor 000101 and its address 02 (the lookup lists the stored vendors and their addresses).
            TestSupport.OnUi(Sub()
                                 ' The grids are read by reflection from the fields VendorGrid and
                                 ' AddressGrid, which may be public or non-public. First throws
                                 ' when vendor 000101 or address 02 is not listed.
                                 Dim vendors As DataGridView = CType(lookup.GetType.GetField("VendorGrid", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(lookup), DataGridView)
                                 Dim row As DataGridViewRow = vendors.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "000101")
                                 vendors.CurrentCell = row.Cells(0)
                                 Dim addresses As DataGridView = CType(lookup.GetType.GetField("AddressGrid", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(lookup), DataGridView)
                                 addresses.CurrentCell = addresses.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "02").Cells(0)
                                 ' ChooseCurrent takes the vendor and address that are currently
                                 ' selected.
                                 Invoke(lookup, "ChooseCurrent")
                             End Sub)
            ' The header must show the vendor as "000101" and an address that starts with "02".
            TestSupport.WaitUntil(Function() h.txtVendor.Text = "000101" AndAlso h.cboAddressNum.Text.StartsWith("02"), "the header shows the vendor and address chosen")
            Shot("vendorlookup")
        Finally
            CloseAll()
        End Try
    End Sub

End Class
