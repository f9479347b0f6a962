' Wires the requisition inspection form's toolbar buttons, menu items and control events to the
' form's own state and helper methods. Most busy handlers use the form cursor as a busy flag: they
' run only when the cursor is not already the wait cursor, set it, call one helper or open one
' modal dialog, swallow any exception, and reset the cursor in Finally. Edits to address and type
' combos mark the form dirty through the shared _IsDirty flag. Shipping and vendor address codes
' are kept in step across a text box, a hidden number field and a combo. The account grid seeds
' blank rows and opens an account lookup from its second column.
Imports TELTANORSystem

Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the stored shipping number into both the combo and the editable shipping box, then
    ''' moves focus to the combo. If assigning SelectedValue throws, the text box copy and the focus
    ''' change are skipped and nothing is reported.
    ''' </summary>
    Private Sub tsReturnShip_Click(sender As Object, e As EventArgs) Handles tsReturnShip.Click
        'Select the Shipping Address
        Try
            cboShipLoc.SelectedValue = txtShipNum.Text
            txtShipping.Text = txtShipNum.Text
            cboShipLoc.Focus()
        Catch ex As Exception
            'Ship location wasn't in list don't select
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the code to at least four characters with leading zeros before lookup, so "12"
    ''' becomes "0012" and "00125" is left as is. Rows.Find searches _dtShippingAddress by its
    ''' primary key, so that table must have a primary key set before this event fires.
    ''' </summary>
    Private Sub txtShipping_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShipping.Validating
        'Added Br 4 padding
        txtShipping.Text = txtShipping.Text.PadLeft(4, "0"c)

        'Make sure the entered shipping location is in our datatable of locations
        If _dtShippingAddress.Rows.Find(txtShipping.Text) Is Nothing Then
            MsgBox("A valid shipping location must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
            ' Cancelling validation keeps focus in the shipping box until a known location is
            ' entered. Exiting here leaves the combo and txtShipNum on their previous values.
            e.Cancel = True
            Exit Sub
        End If

        ' Only a code that passed the lookup reaches this point, and it is pushed to the combo and
        ' to txtShipNum so all three controls hold the same code. Errors from the combo binding
        ' are ignored.
        Try
            cboShipLoc.SelectedValue = txtShipping.Text
            txtShipNum.Text = txtShipping.Text
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' SelectedIndexChanged also fires when code changes the selection, so loading data into this
    ''' combo marks the form as changed too.
    ''' </summary>
    Private Sub cboPOType_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPOType.SelectedIndexChanged
        _IsDirty = True
    End Sub

    ''' <summary>
    ''' Same dirty marking as the type combo, for the confirmation choice.
    ''' </summary>
    Private Sub cboConfirm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConfirm.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub mnuPOQuickViewSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPOQuickViewSettings.Click
        ' The early check stops a second click from running while the wait cursor is showing.
        ' Finally resets the cursor even if building or showing the dialog throws.
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' A new settings dialog is built on each click and given the form's single
                ' _POQuickViewInfo instance. It is shown modally with this form as owner.
                _frmPOQuickView = New frmPOQuickView(_POQuickViewInfo)
                _frmPOQuickView.ShowDialog(Me)
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub mnuClearPOQuickViewSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearPOQuickViewSettings.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Resets that same _POQuickViewInfo object by passing a fixed settings string to
                ' Initialize. Nothing is asked of the user first, and there is no confirmation
                ' afterward.
                _POQuickViewInfo.Initialize("YYYYYYYYY0YY")
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both the toolbar button and the menu item. Any exception from
    ''' CreatePOQuickView is swallowed, and the cursor is still reset.
    ''' </summary>
    Private Sub tsbPOQuickView_Click(sender As Object, e As EventArgs) Handles tsbPOQuickView.Click, mnuPOQuickView.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                'Create a temp PORQ object to pass to the form so that if the form is canceled
                'we don't lose our data in the current object
                CreatePOQuickView()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub


#Region " Notes Menu Items "
    ''' <summary>
    ''' Opens the purchase order note. A NoteMode of ViewOnly gives Display mode, and any other mode
    ''' opens the notes editable. The note is keyed by type "PO" plus PONumber, Year and District of
    ''' CurrentReq.
    ''' </summary>
    Private Sub MnuPONote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPONote.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                    _frmNotes = New frmNotes(ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Display, _
                                             "PO", _
                                             CurrentReq.PONumber, CurrentReq.Year, CurrentReq.District)
                Else
                    _frmNotes = New frmNotes(ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Edit, _
                                             "PO", _
                                             CurrentReq.PONumber, CurrentReq.Year, CurrentReq.District)
                End If
                ' The inner Try lets the bold-font step below still run when showing the dialog
                ' throws.
                Try
                    _frmNotes.ShowDialog(Me)
                Catch ex As Exception
                    'Base error handler will display message
                End Try
                ' _booNoteAdded is only read here, never cleared. Once it is True, closing any
                ' note dialog bolds that dialog's menu item and the shared Notes toolbar button
                ' again.
                If _booNoteAdded = True Then
                    MnuPONote.Font = New System.Drawing.Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    tsbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    tsbNotes.Text = "Notes"
                End If
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the purchase order note, but it uses the _USERSEC_GLNOTERQ permission, note
    ''' type "RQ", and the requisition number rather than the purchase order number.
    ''' </summary>
    Private Sub MnuRQNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRQNote.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                    _frmNotes = New frmNotes(ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Display, _
                                             "RQ", _
                                             CurrentReq.ReqNumber, CurrentReq.Year, CurrentReq.District)
                Else
                    _frmNotes = New frmNotes(ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Edit, _
                                             "RQ", _
                                             CurrentReq.ReqNumber, CurrentReq.Year, CurrentReq.District)
                End If
                Try
                    _frmNotes.ShowDialog(Me)
                Catch ex As Exception
                    'Base error handler will display message
                End Try
                If _booNoteAdded = True Then
                    MnuRQNote.Font = New System.Drawing.Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    tsbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    tsbNotes.Text = "Notes"
                End If
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Uses the _USERSEC_GLNOTEPM permission and note type "PM". Like the "PO" note it is keyed by
    ''' PONumber, so the two note types share a number but are kept apart by the type string.
    ''' </summary>
    Private Sub MnuPMNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPMNote.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                If _USERSEC_GLNOTEPM.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                    _frmNotes = New frmNotes(ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Display, _
                                             "PM", _
                                             CurrentReq.PONumber, CurrentReq.Year, CurrentReq.District)
                Else
                    _frmNotes = New frmNotes(ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Edit, _
                                             "PM", _
                                             CurrentReq.PONumber, CurrentReq.Year, CurrentReq.District)
                End If
                Try
                    _frmNotes.ShowDialog(Me)
                Catch ex As Exception
                    'Base error handler will display message
                End Try
                If _booNoteAdded = True Then
                    MnuPMNote.Font = New System.Drawing.Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    tsbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    tsbNotes.Text = "Notes"
                End If
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
#End Region

#Region "Account Grid Events"
    ''' <summary>
    ''' _booCellNeedsEdited is False while a cell is current and True once the cell is left. Between
    ''' these two events it tells whether the last cell visited has just been exited.
    ''' </summary>
    Private Sub grdMain_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellEnter
        _booCellNeedsEdited = False
    End Sub
    Private Sub grdMain_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellLeave
        _booCellNeedsEdited = True
    End Sub
    ''' <summary>
    ''' Nothing happens in Display mode. KeyValue 13 is the Enter key, and it opens the account
    ''' lookup only when the grid's current column is the second column, the one that RowEnter seeds
    ''' with "L".
    ''' </summary>
    Private Sub grdMain_KeyDown(sender As Object, e As KeyEventArgs) Handles grdMain.KeyDown
        If Me.Mode = ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Display Then Exit Sub
        'enter hit for Lookup so bring up polookup
        If e.KeyValue = 13 Then
            If grdMain.ColIndex = Me.grdMain.Columns(1).Index Then
                Try
                    LaunchAccountLookup()
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any mouse click on the grid opens the lookup while the second column is current, whatever
    ''' cell the pointer hits. Display mode is excluded as with the keyboard path.
    ''' </summary>
    Private Sub grdMain_MouseClick(sender As Object, e As Windows.Forms.MouseEventArgs) Handles grdMain.MouseClick

        If Me.Mode = ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.Display Then Exit Sub
        'mouse click when L selected
        If grdMain.ColIndex = Me.grdMain.Columns(1).Index Then
            Try
                LaunchAccountLookup()
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' When the entered row has no value in its first column, the grid's last row (not e.RowIndex)
    ''' is seeded. With RowCount 3, row index 2 gets "3." in column 0, "L" in column 1 and ".00" in
    ''' column 3, and then field enablement is refreshed. Any error here is swallowed by the bare
    ''' Catch.
    ''' </summary>
    Private Sub grdMain_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.RowEnter

        Try
            Dim sValue As String = ""

            Try
                ' If reading the cell throws, sValue stays empty, so the row is treated as blank
                ' and gets seeded.
                If IsNothing(grdMain.GetCellValue(0, e.RowIndex)) = False Then sValue = grdMain.GetCellValue(0, e.RowIndex).ToString()
            Catch ex As Exception

            End Try

            If sValue = "" Then
                Dim iRows As Integer = Me.grdMain.RowCount
                grdMain.SetCellValue(0, iRows - 1, CStr(iRows & "."))
                grdMain.SetCellValue(1, iRows - 1, "L")
                grdMain.SetCellValue(3, iRows - 1, ".00")
                EnableDisableFields()
            End If

        Catch
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' bFound starts False and becomes True only when a list entry's first two characters equal
    ''' txtAddNum.Text exactly. "03" matches an entry beginning "03", but "3" matches nothing.
    ''' </summary>
    Private Sub tsReturnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsReturnAdd.Click, mnuReturnAddr.Click
        Dim bFound As Boolean
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' With an empty list icount is -1, so the loop body never runs and the fallback to
                ' index 0 is taken. An entry shorter than two characters makes Substring throw,
                ' which ends the search with the selection unchanged.
                Dim icount As Integer = cboAddressNum.ListCount - 1
                Dim i As Integer = 0
                Do While i <= icount
                    'Check address number not rest of address
                    If cboAddressNum.List(i).ToString.Substring(0, 2) = txtAddNum.Text Then
                        bFound = True
                        Exit Do
                    End If
                    i = i + 1
                Loop

                ' Changing SelectedIndex raises cboAddressNum_SelectedIndexChanged, which
                ' refreshes the alternate address text and tab. Index 0 is the fallback when the
                ' stored number is not listed.
                If bFound Then
                    'Address found select it from the list
                    cboAddressNum.SelectedIndex = i
                Else
                    cboAddressNum.SelectedIndex = 0
                End If
                cboAddressNum.Focus()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

#Region "Begin Date Picks"
    ''' <summary>
    ''' Each of the five begin buttons copies txtBegID into its own combo's Text, and any error is
    ''' ignored. Entries 1 to 5 map one to one to tsBeg1 to tsBeg5 and cboBeg1 to cboBeg5.
    ''' </summary>
    Private Sub tsBeg1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg1.Click
        Try
            cboBeg1.Text = txtBegID.Text
        Catch ex As Exception
            'ignore for now
        End Try
    End Sub

    Private Sub tsBeg2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg2.Click
        Try
            cboBeg2.Text = txtBegID.Text
        Catch ex As Exception
            'ignore for now
        End Try
    End Sub

    Private Sub tsBeg3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg3.Click
        Try
            cboBeg3.Text = txtBegID.Text
        Catch ex As Exception
            'ignore for now
        End Try
    End Sub

    Private Sub tsBeg4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg4.Click
        Try
            cboBeg4.Text = txtBegID.Text
        Catch ex As Exception
            'ignore for now
        End Try
    End Sub

    Private Sub tsBeg5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg5.Click
        Try
            cboBeg5.Text = txtBegID.Text
        Catch ex As Exception
            'ignore for now
        End Try
    End Sub
#End Region

#Region "End Date Picks"
    ''' <summary>
    ''' Mirrors the begin buttons: each of the five end buttons copies txtEndID into the matching
    ''' cboEnd combo's Text.
    ''' </summary>
    Private Sub tsEnd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd1.Click
        Try
            cboEnd1.Text = txtEndID.Text
        Catch ex As Exception
            'Ignore for now
        End Try
    End Sub

    Private Sub tsEnd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd2.Click
        Try
            cboEnd2.Text = txtEndID.Text
        Catch ex As Exception
            'Ignore for now
        End Try
    End Sub

    Private Sub tsEnd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd3.Click
        Try
            cboEnd3.Text = txtEndID.Text
        Catch ex As Exception
            'Ignore for now
        End Try
    End Sub

    Private Sub tsEnd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd4.Click
        Try
            cboEnd4.Text = txtEndID.Text
        Catch ex As Exception
            'Ignore for now
        End Try
    End Sub

    Private Sub tsEnd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd5.Click
        Try
            cboEnd5.Text = txtEndID.Text
        Catch ex As Exception
            'Ignore for now
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The form is marked dirty before anything that can throw, so even a failed refresh counts as
    ''' a change. The first two characters of the combo text are the address code.
    ''' </summary>
    Private Sub cboAddressNum_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAddressNum.SelectedIndexChanged
        _IsDirty = True
        Try
            ' Code "00" stands for the main address. It clears the alternate address box, puts
            ' back the plain tab caption and shows the first tab.
            If Me.cboAddressNum.Text.Substring(0, 2) = "00" Then
                'PO info
                txtAltAddress.Text = ""
                tabExtraAdd.Text = "Additional"
                'Default the Tab to Main address
                TabAddresses.SelectedIndex = 0
            Else
                ' Any other code is looked up in CurrVendorAddtlAddresses. Code "03" fills in that
                ' entry's FormattedAddress, captions the tab "Additional (03)" and shows the
                ' second tab. A missing key or text shorter than two characters is swallowed and
                ' leaves the earlier display in place.
                txtAltAddress.Text = CurrVendorAddtlAddresses.Item(cboAddressNum.Text.Substring(0, 2)).FormattedAddress
                tabExtraAdd.Text = "Additional " & "(" & cboAddressNum.Text.Substring(0, 2) & ")"
                'Default the Tab to Additional tab
                TabAddresses.SelectedIndex = 1
            End If
        Catch ex As Exception

        End Try
        ' This sits outside the Try, so field enablement is refreshed whether or not the address
        ' refresh worked.
        EnableDisableFields()
    End Sub
    ''' <summary>
    ''' The four vendor address buttons (first, previous, next, last) each call one Display helper
    ''' inside the cursor busy guard. Moving through the records is left to those helpers.
    ''' </summary>
    Private Sub tsFirstAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstAdd.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayFirstVendorAddress()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub tsPrevAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevAdd.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayPreviousVendorAddress()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub tsNextAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextAdd.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayNextVendorAddress()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub tsLastAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastAdd.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayLastVendorAddress()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same guarded pattern for moving through shipping addresses with the four ship buttons.
    ''' </summary>
    Private Sub tsFirstShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstShip.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayFirstShipAddress()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub tsPrevShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevShip.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayPreviousShipAddress()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub tsNextShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextShip.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayNextShipAddress()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub tsLastShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastShip.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayLastShipAddress()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same guarded pattern for the begin messages. Each button calls one DisplayXxxBegMessage
    ''' helper.
    ''' </summary>
    Private Sub tsFirstBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstBeg.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayFirstBegMessage()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub tsPrevBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevBeg.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayPreviousBegMessage()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub tsNextBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextBeg.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayNextBegMessage()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub tsLastBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastBeg.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayLastBegMessage()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same guarded pattern for the end messages. Each button calls one DisplayXxxEndMessage
    ''' helper.
    ''' </summary>
    Private Sub tsFirstEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstEnd.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayFirstEndMessage()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub tsPrevEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevEnd.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayPreviousEndMessage()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub tsNextEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextEnd.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayNextEndMessage()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub tsLastEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastEnd.Click
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                DisplayLastEndMessage()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Stores the vendor text as it was when the field gained focus, giving a copy of the value
    ''' from before any typing in this visit to the field.
    ''' </summary>
    Private Sub txtVendor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendor.GotFocus
        _VendorFieldValue = txtVendor.Text
    End Sub

End Class
