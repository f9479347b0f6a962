' Handles mouse and menu events for the main form's requisition, purchase order and queue grids,
' and opens the dialogs for the waiting list, PDF search, user queues, superuser, quick view,
' attachments and notes. Most handlers share one busy guard: they return at once if the cursor is
' already the wait cursor, otherwise they set it and restore the default in Finally, so a second
' click while a modal dialog is open is ignored. Right-click handlers take the hit-test at click
' time and post the row selection through BeginInvoke, so it runs after the current mouse message
' has been handled. Note handlers pick view-only or add/update mode from a per-type security
' setting and read their keys from the grid that MainMode names. After the dialog closes they
' update the grid's note value when _booNoteAdded is set.
Imports TELTANORSystem.DataStorage
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase.TELTANORApp
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports System.Data.SqlClient
Imports ZalvaLio.GridProcessing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements TELTANORSystem.TELTANORNetBase.ITerminator

#Region "Form Events"

    ''' <summary>
    ''' Shows the waiting-list dialog modally. It then switches the form to the requisition layout
    ''' and refills the grid from whatever modGlobal._LWSearchResults holds after the dialog has
    ''' closed.
    ''' </summary>
    Private Sub mnuListWaiting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListWaiting.Click
        ' The wait cursor doubles as a busy flag, so a click that arrives while any guarded
        ' handler is running returns here.
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            _frmListWaiting = New frmListWaiting
            Try
                ' The dialog's exceptions are caught separately, so the grid reload below still
                ' runs if the dialog fails.
                _frmListWaiting.ShowDialog(Me)
            Catch ex As Exception
            End Try
            Try
                ' The form is disabled while the grid is cleared and refilled, so no user input
                ' reaches it partway through the load.
                Me.Enabled = False
                ' The waiting list shows on the requisition screen, also when asked for from another.
                MainMode = LayoutMode.Requisition
                ClearGrid()
                ' Both flags are set before LoadGrid runs, so any code that LoadGrid or
                ' EnableDisableFields calls reads the waiting-list state.
                modGlobal._ResultsFound = False
                _RequisitionMode = "LW"
                ' When the results are Nothing, the grid stays empty after ClearGrid and the
                ' status below reports no records.
                If Not IsNothing(modGlobal._LWSearchResults) Then
                    LoadGrid(False)
                End If
                Me.BringToFront()
                Me.Enabled = True
                EnableDisableFields()
                Try
                    grdReqResults.Focus()
                    If Not IsNothing(modGlobal._LWSearchResults) Then
                        ' UBound of dimension 1 is the highest row index, so the count is UBound +
                        ' 1. UBound 0 gives "1 record found." and UBound 4 gives "5 records
                        ' found.". A zero-length array has UBound -1 and gives "0 records found.".
                        If UBound(modGlobal._LWSearchResults, 1) = 0 Then
                            DisplayStatus("1 record found.")
                        Else
                            DisplayStatus(CStr(UBound(modGlobal._LWSearchResults, 1) + 1) & " records found.")
                        End If
                    Else
                        DisplayStatus("No records found.")
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try
        Catch ex As Exception
        Finally
            ' Finally runs on every exit path, so the busy flag is always cleared, even if the
            ' dialog or the grid reload throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the PDF search dialog in its PO calling mode. The handler does nothing after the
    ''' dialog closes, so any results are handled by that form.
    ''' </summary>
    Private Sub mnuPOPDFSearch_Click(sender As System.Object, e As System.EventArgs) Handles mnuPOPDFSearch.Click
        'use the PDFSearch form to bring back PO records
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            _frmPDFSearch = New frmPDFSearch(frmPDFSearch.PDFCallingMode.PO)
            Try
                _frmPDFSearch.ShowDialog(Me)
            Catch ex As Exception
            End Try
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The user queues dialog lives in a local variable, unlike the other dialogs, which are kept
    ''' in form fields.
    ''' </summary>
    Private Sub mnuUserQueues_Click(sender As System.Object, e As System.EventArgs) Handles mnuUserQueues.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim frmUQ As New frmUserQueues
            frmUQ.ShowDialog(Me)
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Growing and then shrinking each grid by one pixel raises a resize while leaving the final
    ''' height unchanged, so both grids redraw after the group box's enabled state changes.
    ''' </summary>
    Private Sub grpQueue_EnabledChanged(sender As Object, e As System.EventArgs) Handles grpQueue.EnabledChanged
        grdQueueResults.Height = grdQueueResults.Height + 1
        grdQueueResults.Height = grdQueueResults.Height - 1
        grdLegend.Height = grdLegend.Height + 1
        grdLegend.Height = grdLegend.Height - 1
    End Sub

    Private Sub mnuSuperuser_Click(sender As System.Object, e As System.EventArgs) Handles mnuSuperuser.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The flag is cleared before the dialog opens, so RefreshQueue runs only if something
            ' sets it while this superuser dialog is open. The dialog is given the current
            ' _QueueRecord.
            modGlobal.booNeedToRefreshQueue = False
            _frmSuperuser = New frmSuperuser(_QueueRecord)
            Try
                _frmSuperuser.ShowDialog(Me)
            Catch ex As Exception
            End Try
            If modGlobal.booNeedToRefreshQueue Then
                Call RefreshQueue()
            End If
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six menu, toolbar and context-menu items.
    ''' </summary>
    Private Sub mnuView_Click(sender As System.Object, e As System.EventArgs) Handles mnuView.Click, tsbView.Click, tsbPOQuickView.Click, mnuPOQuickView.Click, cmnuPOQuickView.Click, cmnuView.Click
        'Brings back the Quick View form
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            CreatePOQuickView()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' When the server data type, trimmed, equals "QDBI", frmViewFilesQuick opens modally for the
    ''' row selected in the grid that MainMode names. It is passed that row's requisition, PO, dist
    ''' and FY, and any other layout mode opens nothing. Otherwise frmAttachments is shown modeless
    ''' and owned by this form, so the cursor resets while that window stays open.
    ''' </summary>
    Private Sub cmnuAttachments_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAttachments.Click, mnuAttachments.Click, tsbAttachments.Click
        'brings up attachments for PO or RQ selected in grid
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
                Try
                    If MainMode = LayoutMode.PurchaseOrder Then
                        Dim temp As New frmViewFilesQuick
                        temp.GetAttachmentData(frmViewFilesQuick.FormMode.PurchaseOrder, Me.POGridSelectedReq, Me.POGridSelectedPO, Me.POSelectedDist, Me.POSelectedFY)
                        temp.ShowDialog()
                    End If
                    If MainMode = LayoutMode.Requisition Then
                        Dim temp As New frmViewFilesQuick
                        temp.GetAttachmentData(frmViewFilesQuick.FormMode.Requisition, Me.ReqGridSelectedReq, Me.ReqGridSelectedPO, Me.ReqSelectedDist, Me.ReqSelectedFY)
                        temp.ShowDialog()
                    End If
                Catch ex As Exception
                End Try
            Else
                Try
                    Dim frmAttachments As New frmAttachments
                    frmAttachments.Show(Me)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A RowIndex of -1 means the grid has no current row. Exit Sub inside the Try still passes
    ''' through Finally, so the cursor is restored.
    ''' </summary>
    Private Sub grdReqResults_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdReqResults.MouseDoubleClick
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            If grdReqResults.RowIndex = -1 Then Exit Sub
            InspectReq(" ")
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Only a single right-click gets past this check. Column 0 is cleared to False on every row
    ''' first, so once the deferred callback ticks the clicked row, it is the only one ticked.
    ''' </summary>
    Private Sub grdQueueResults_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles grdQueueResults.MouseDown
        Try
            If (e.Button <> System.Windows.Forms.MouseButtons.Right OrElse e.Clicks <> 1) Then Exit Sub
            Try
                Dim i As Integer = 0
                For i = 0 To grdQueueResults.RowCount - 1
                    grdQueueResults.SetCellValue(0, i, False)
                Next
                ' HitTest runs now, with the click coordinates. BeginInvoke queues the selection
                ' to run after this handler and the grid's handling of the current mouse message
                ' return.
                Dim myCallBack As New SetCorrectRow(AddressOf SetCorrectRow_grdQueueResults)
                grdQueueResults.BeginInvoke(myCallBack, New Object() {grdQueueResults.HitTest(e.X, e.Y)})
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Selection is cleared only when the hit is on a cell. A hit on a header or on empty space has
    ''' RowIndex or ColumnIndex -1, so the indexing below throws and is caught, and the selection
    ''' and menu fonts are left unchanged.
    ''' </summary>
    Private Sub SetCorrectRow_grdQueueResults(ByVal hti As DataGridView.HitTestInfo)
        If hti.Type = DataGridViewHitTestType.Cell Then
            grdQueueResults.ClearSelection()
        End If
        Try
            grdQueueResults.Rows(hti.RowIndex).Cells(hti.ColumnIndex).Selected = True
            grdQueueResults.SetCellValue(0, hti.RowIndex, True)
            ' ValidateChildren raises validation on the form's child controls after column 0 of
            ' the clicked row is set to True.
            Me.ValidateChildren()

            ' The context-menu item is bold when the trimmed value of column 12 (notes) or column
            ' 13 (attachments) equals "Yes". A Nothing cell throws on ToString, which skips any
            ' remaining font updates.
            If grdQueueResults.GetCellValue(12, hti.RowIndex).ToString.Trim = "Yes" Then
                cmnuNotes2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Else
                cmnuNotes2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            End If
            If grdQueueResults.GetCellValue(13, hti.RowIndex).ToString.Trim = "Yes" Then
                cmnuAttachments2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Else
                cmnuAttachments2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Works like the queue grid's right-click, but without clearing column 0 or changing menu
    ''' fonts.
    ''' </summary>
    Private Sub grdReqResults_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdReqResults.MouseDown
        Try
            If (e.Button <> System.Windows.Forms.MouseButtons.Right OrElse e.Clicks <> 1) Then Exit Sub
            Try
                Dim myCallBack As New SetCorrectRow(AddressOf SetCorrectRow_grdReqResults)
                grdReqResults.BeginInvoke(myCallBack, New Object() {grdReqResults.HitTest(e.X, e.Y)})
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A hit on a cell clears the old selection first. A hit with a -1 index throws inside the Try,
    ''' so the current selection stays as it was.
    ''' </summary>
    Private Sub SetCorrectRow_grdReqResults(ByVal hti As DataGridView.HitTestInfo)
        If hti.Type = DataGridViewHitTestType.Cell Then
            grdReqResults.ClearSelection()
        End If
        Try
            grdReqResults.Rows(hti.RowIndex).Cells(hti.ColumnIndex).Selected = True
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' After a new search, the note and attachment menus are set up for the entered row straight
    ''' away. Otherwise the note check is posted to Mymethod, which receives the row index.
    ''' </summary>
    Private Sub grdReqResults_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdReqResults.RowEnter
        Try
            If _RQUsedNewSearch Then
                SetupNotesMenu(e.RowIndex)
                SetupAttachmentMenu(e.RowIndex)
            Else
                Dim myCallBack As New GetNotes(AddressOf Mymethod)
                grdReqResults.BeginInvoke(myCallBack, New Object() {e.RowIndex})
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The static booBusy keeps its value across calls, so a call that arrives while an earlier one
    ''' is still running is dropped. CheckForNotes is also skipped while _booLoadingGrid is set, so
    ''' rows entered during a grid load trigger no checks.
    ''' </summary>
    Private Sub Mymethod(ByVal columnIndex As Integer)
        Static booBusy As Boolean = False
        If booBusy = True Then Exit Sub
        booBusy = True
        Try
            If Not _booLoadingGrid Then
                CheckForNotes(columnIndex)
            End If
        Catch ex As Exception
        End Try
        ' The Catch swallows every exception, so this reset is reached on both the normal path and
        ' the failing path.
        booBusy = False
    End Sub

    ''' <summary>
    ''' Same guard and row check as the requisition grid's double-click, but it opens InspectPO
    ''' instead.
    ''' </summary>
    Private Sub grdPOResults_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdPOResults.MouseDoubleClick
        If Me.Cursor Is Cursors.WaitCursor Then
            Exit Sub
        Else
            Try
                Me.Cursor = Cursors.WaitCursor
                If grdPOResults.RowIndex = -1 Then Exit Sub
                InspectPO()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same deferred right-click selection as the requisition grid, using the PO grid's own
    ''' hit-test.
    ''' </summary>
    Private Sub grdPOResults_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles grdPOResults.MouseDown
        Try
            If (e.Button <> System.Windows.Forms.MouseButtons.Right OrElse e.Clicks <> 1) Then Exit Sub
            Try
                Dim myCallBack As New SetCorrectRow(AddressOf SetCorrectRow_grdPOResults)
                grdPOResults.BeginInvoke(myCallBack, New Object() {grdPOResults.HitTest(e.X, e.Y)})
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as the requisition grid's callback: selection is cleared only on a cell hit, and
    ''' invalid indexes are caught.
    ''' </summary>
    Private Sub SetCorrectRow_grdPOResults(ByVal hti As DataGridView.HitTestInfo)
        If hti.Type = DataGridViewHitTestType.Cell Then
            grdPOResults.ClearSelection()
        End If
        Try
            grdPOResults.Rows(hti.RowIndex).Cells(hti.ColumnIndex).Selected = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the requisition grid's RowEnter, using _POUsedNewSearch to choose between immediate
    ''' menu setup and a deferred call to Mymethod.
    ''' </summary>
    Private Sub grdPOResults_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPOResults.RowEnter

        Try
            If _POUsedNewSearch Then
                SetupNotesMenu(e.RowIndex)
                SetupAttachmentMenu(e.RowIndex)
            Else
                Dim myCallBack As New GetNotes(AddressOf Mymethod)
                grdReqResults.BeginInvoke(myCallBack, New Object() {e.RowIndex})
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Menu Events"
    ''' <summary>
    ''' Any NoteMode other than ViewOnly gets add/update mode. In PurchaseOrder layout the PO, FY
    ''' and dist come from the PO grid; in every other layout they come from the requisition grid.
    ''' </summary>
    Private Sub MnuPONote_Click(sender As System.Object, e As System.EventArgs) Handles cmnuPONote.Click, MnuPONote.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                If Me.MainMode = LayoutMode.PurchaseOrder Then
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_VIEW_ONLY, "PO", Me.POGridSelectedPO, Me.POSelectedFY, POSelectedDist)
                Else
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_VIEW_ONLY, "PO", Me.ReqGridSelectedPO, Me.ReqSelectedFY, ReqSelectedDist)
                End If
            Else
                If Me.MainMode = LayoutMode.PurchaseOrder Then
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_UPDATE, "PO", Me.POGridSelectedPO, Me.POSelectedFY, Me.POSelectedDist)
                Else
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_UPDATE, "PO", Me.ReqGridSelectedPO, Me.ReqSelectedFY, Me.ReqSelectedDist)
                End If
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            End Try
            ' _booNoteAdded is read after the dialog closes; when it is set, the grid's "PO" note
            ' value is updated.
            If _booNoteAdded Then UpdateGridNoteValue("PO")
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same structure as the PO note handler, but it is keyed on the requisition number and checked
    ''' against _USERSEC_GLNOTERQ.
    ''' </summary>
    Private Sub MnuRQNote_Click(sender As System.Object, e As System.EventArgs) Handles cmnuRQNote.Click, MnuRQNote.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                If Me.MainMode = LayoutMode.PurchaseOrder Then
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_VIEW_ONLY, "RQ", Me.POGridSelectedReq, Me.POSelectedFY, Me.POSelectedDist)
                Else
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_VIEW_ONLY, "RQ", Me.ReqGridSelectedReq, Me.ReqSelectedFY, Me.ReqSelectedDist)
                End If
            Else
                If Me.MainMode = LayoutMode.PurchaseOrder Then
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_UPDATE, "RQ", Me.POGridSelectedReq, Me.POSelectedFY, Me.POSelectedDist)
                Else
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_UPDATE, "RQ", Me.ReqGridSelectedReq, Me.ReqSelectedFY, Me.ReqSelectedDist)
                End If
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            End Try
            If _booNoteAdded Then UpdateGridNoteValue("RQ")
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Queue rows supply only the requisition number, read from column 2 of the current row. The PO
    ''' argument is fixed at "000000", and dist and year come from UserDiNo and _QueueCurrentYear.
    ''' </summary>
    Private Sub cmnuAttachments2_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAttachments2.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim req As String = grdQueueResults.GetCellValue(2, grdQueueResults.RowIndex).ToString
            Dim frmViewFilesQ As New frmViewFilesQuick
            frmViewFilesQ.GetAttachmentData(frmViewFilesQuick.FormMode.Requisition, req, "000000", TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, _QueueCurrentYear)
            frmViewFilesQ.ShowDialog()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Queue notes are always of type "RQ" and use the requisition security setting, with the
    ''' queue's selected requisition, _QueueCurrentYear and UserDiNo.
    ''' </summary>
    Private Sub cmnuNotes2_Click(sender As System.Object, e As System.EventArgs) Handles cmnuNotes2.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_VIEW_ONLY, "RQ", Me.QueueSelectedReq, _QueueCurrentYear, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo)
            Else
                _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_UPDATE, "RQ", Me.QueueSelectedReq, _QueueCurrentYear, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo)
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            End Try
            If _booNoteAdded Then UpdateGridNoteValue("RQ")
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' "PM" notes are keyed on the PO number from the grid that MainMode names and are checked
    ''' against _USERSEC_GLNOTEPM.
    ''' </summary>
    Private Sub MnuPMNote_Click(sender As System.Object, e As System.EventArgs) Handles MnuPMNote.Click, cmnuPMNote.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            If _USERSEC_GLNOTEPM.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                If Me.MainMode = LayoutMode.PurchaseOrder Then
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_VIEW_ONLY, "PM", Me.POGridSelectedPO, Me.POSelectedFY, Me.POSelectedDist)
                Else
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_VIEW_ONLY, "PM", Me.ReqGridSelectedPO, Me.ReqSelectedFY, Me.ReqSelectedDist)
                End If
            Else
                If Me.MainMode = LayoutMode.PurchaseOrder Then
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_UPDATE, "PM", Me.POGridSelectedPO, Me.POSelectedFY, Me.POSelectedDist)
                Else
                    _frmNotes = New frmNotes(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_UPDATE, "PM", Me.ReqGridSelectedPO, Me.ReqSelectedFY, Me.ReqSelectedDist)
                End If
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception
            End Try
            If _booNoteAdded Then UpdateGridNoteValue("PM")
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the quick view settings dialog, passing it the current _POQuickViewInfo.
    ''' </summary>
    Private Sub mnuPOQuickViewSettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuPOQuickViewSettings.Click
        If Me.Cursor Is Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            _frmPOQuickView = New frmPOQuickView(_POQuickViewInfo)
            _frmPOQuickView.ShowDialog(Me)
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region
End Class
