' Event handlers for the purchase order inspection form: menus, toolbar buttons, the account grid,
' the vendor and address fields, and notes. Most click handlers share one guard: if the form's
' cursor is already the wait cursor they exit, otherwise they set it, call a form method or open a
' modal dialog, and restore the default cursor in Finally, ignoring any exception. After a dialog
' closes, the handler reads form fields the dialog may have changed (booPONeedsReread,
' _HoldCONumber, _booNoteAdded) to refresh the status strip, fonts or the whole PO. Field and grid
' change events only set flags (_booDirty, _booAccountChange, _booAmountChange) that other form
' code reads later.
Option Explicit On
Imports System.ComponentModel
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports QSSNETPOReqLookup
Imports ZalvaLio.GlobalServerCalls
Imports QSSNETShared
Imports TELTANORSystem.Databases.GLDSYS

Partial Public Class frmPOInspect
    Inherits System.Windows.Forms.Form

    'Amount / Account Change

    ' PO QuickView



    'Help / About Menu
    '=========================================================================

    Private Sub tsmTELTANORManual_Click(sender As Object, e As EventArgs) Handles tsmTELTANORManual.Click
        ' The wait cursor acts as a busy flag, so a second click while this handler is still
        ' running returns at once.
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Opens the vendor manual in all-fields mode, with an empty help key and no key type.
            TELTANORSystem.TELTANORNetBase.TELTANORClass.HelpAddRequest(TELTANORSystem.TELTANORNetBase.TELTANORClass.HelpDialogModeNET.AllFields, TELTANORSystem.TELTANORNetBase.TELTANORClass.HelpManualsNET.TELTANORVendor, String.Empty, TELTANORSystem.TELTANORNetBase.TELTANORClass.HelpKeyTypeNET.None)
        Catch ex As Exception

        Finally
            ' Runs whether or not the help call throws, so the busy guard cannot stay stuck on the
            ' wait cursor.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsmAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Same busy-guard pattern as the manual item, wrapped around the shared About display.
            EntryPoint.ShowAbout()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handles the attachments link, choosing the viewer by the server data type of the shared
    ''' socket proxy.
    ''' </summary>
    Private Sub lnkAttachments_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAttachments.LinkClicked
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor

            ' The attachments form opens modeless for this server type, so GetAttachments runs
            ' straight away and again after the user closes it. Other server types get the modal
            ' quick file viewer.
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
                Try
                    ' The constructor takes district, year, requisition number and PO number, in
                    ' that order.
                    Dim frmAttachments As New frmAttachments(CurrentPO.District, CurrentPO.Year, CurrentPO.ReqNumber, CurrentPO.PONumber)
                    ' The handler is attached before Show, so closing the modeless form always
                    ' triggers a second attachment refresh.
                    AddHandler frmAttachments.FormClosed, Sub() GetAttachments()
                    frmAttachments.Show()
                Catch ex As Exception

                End Try

                GetAttachments()
            Else
                Try
                    ' Any failure while building or showing the quick viewer is swallowed by the
                    ' inner Catch, and the cursor is still restored by the outer Finally.
                    Dim frmFilesQuick As New frmViewFilesQuick()
                    With CurrentPO
                        ' Note the argument order here: requisition, PO, district, year, which
                        ' differs from the frmAttachments constructor.
                        frmFilesQuick.GetAttachmentData(frmViewFilesQuick.FormMode.PurchaseOrder, .ReqNumber, .PONumber, .District, .Year)
                    End With
                    ' Data is loaded before the modal ShowDialog, so the viewer opens already
                    ' filled.
                    frmFilesQuick.ShowDialog()
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    '=========================================================================

    ' View Change History
    '=========================================================================
    Private Sub tslChangeOrder_Click(sender As Object, e As EventArgs) Handles tslChangeOrder.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' District is zero-padded to three characters, so "7" becomes "007", and the year goes
            ' through GetFourDigitYear before the history dialog is built.
            Dim frmChange = New frmChangeHistory(CurrentPO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentPO.Year), CurrentPO.PONumber, CurrentPO.ReqNumber)
            Try
                ' The inner Try keeps a failure in the dialog from skipping the Dispose call
                ' below.
                frmChange.ShowDialog(Me)
            Catch ex As Exception

            End Try
            ' Forms shown with ShowDialog are not disposed when closed, so this handler releases
            ' the dialog itself.
            frmChange.Dispose()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    'End  View Change History
    '=========================================================================

    'Change order
    '====================================================================================================
    Private Sub mnuChangeOrder_Click(sender As Object, e As EventArgs) Handles mnuChangeOrder.Click, tsbChangeOrder.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' The dialog gets the current mode, PO and vendor.
            Dim frmChange = New frmChangeOrder(Mode, CurrentPO, _Vendor)
            ' Reset before the dialog, so the reread below happens only if something sets this
            ' flag while the dialog is open.
            booPONeedsReread = False
            Try
                frmChange.ShowDialog(Me)
            Catch ex As Exception

            End Try
            ' A blank or "00" hold number shows N/A. For example, "03" is passed trimmed to
            ' CurrentPO.DisplayChangeOrder for the label text.
            If _HoldCONumber.Trim = "" Or _HoldCONumber = "00" Then
                tslChangeOrder.Text = "Change Order: N/A"
            Else
                tslChangeOrder.Text = "Change Order: " & CurrentPO.DisplayChangeOrder(_HoldCONumber.Trim)
            End If
            ' On a reread, the remembered quick-view PO and requisition numbers are cleared before
            ' the status strips are rebuilt and the PO is fetched again.
            If booPONeedsReread Then
                _LastPOQuickViewPONum = ""
                _LastPOQuickViewReqNum = ""
                setUpStatusStrips()
                GetPurchaseOrder()
            End If
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try

    End Sub
    'End change order
    '====================================================================================================

    '=================================================================================================

    ' AccountLine
    '=================================================================================================

    Private Sub grdMain_ColumnOrRowChange(CurrentRow As Integer, CurrentColumn As Integer, TotalRows As Integer, TotalColumns As Integer) Handles grdMain.ColumnOrRowChange
        ' The grid's current row becomes the PO's active account line. Field enabling follows that
        ' line only in EDIT_MODE.
        CurrentPO.ActiveAccountLine = CurrentRow
        If Mode = DATA_FORM_MODE.EDIT_MODE Then
            EnableDisableFields()
        End If
    End Sub

    Private Sub mnuChangeAccount_Click(sender As Object, e As EventArgs) Handles mnuChangeAccount.Click, tsbChangeAccount.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' The account change logic itself lives in ChangeAccountLine. This handler only adds
            ' the busy guard and cursor handling.
            ChangeAccountLine()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuAddAccount_Click(sender As Object, e As EventArgs) Handles tsbAddAccount.Click, mnuAddAccount.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Both the toolbar button and the menu item route here to AddAccountLine.
            AddAccountLine()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    '=================================================================================================

    'QuickView
    '===================================================================================================

    Private Sub mnuPOQuickViewSettings_Click(sender As Object, e As EventArgs) Handles mnuPOQuickViewSettings.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' A new settings dialog is built on each click over the shared _POQuickViewInfo, so
            ' changes made in it act on that same object.
            _frmPOQuickView = New frmPOQuickView(_POQuickViewInfo)

            Try
                _frmPOQuickView.ShowDialog(Me)
            Catch ex As Exception

            End Try
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuClearPOQuickViewSettings_Click(sender As Object, e As EventArgs) Handles mnuClearPOQuickViewSettings.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Clears the quick-view settings by reinitializing the shared info object from a fixed
            ' flag string.
            _POQuickViewInfo.Initialize("YYYYYYYYY0YY")
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbPOQuickView_Click(sender As Object, e As EventArgs) Handles tsbPOQuickView.Click, mnuPOQuickView.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Both the toolbar button and the menu item build the quick view through
            ' CreatePOQuickView.
            CreatePOQuickView()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    'End  QuickView
    '===================================================================================================

    ' Notes
    '================================================================================================

    Private Sub MnuPONote_Click(sender As Object, e As EventArgs) Handles MnuPONote.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' The PO-note security setting picks the mode: ViewOnly opens the notes read-only in
            ' VIEW_MODE, and anything else opens them in ACTIVE_MODE, keyed by type "PO" and the
            ' PO number.
            If _USERSEC_GLNOTEPO.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(DATA_FORM_MODE.VIEW_MODE, "PO", CurrentPO.PONumber, POYear, PODistrict)
            Else
                _frmNotes = New frmNotes(DATA_FORM_MODE.ACTIVE_MODE, "PO", CurrentPO.PONumber, POYear, PODistrict)
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception

            End Try
            ' Read after the modal dialog closes. When set, the menu item and the Notes button are
            ' bolded and the button text is reset. The flag is not cleared here.
            If _booNoteAdded Then
                MnuPONote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                tsbNotes.Text = "Notes"
            End If
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub MnuRQNote_Click(sender As Object, e As EventArgs) Handles MnuRQNote.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Requisition notes use their own security setting and are keyed by type "RQ" and the
            ' requisition number rather than the PO number.
            If _USERSEC_GLNOTERQ.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(DATA_FORM_MODE.VIEW_MODE, "RQ", CurrentPO.ReqNumber, POYear, PODistrict)
            Else
                _frmNotes = New frmNotes(DATA_FORM_MODE.ACTIVE_MODE, "RQ", CurrentPO.ReqNumber, POYear, PODistrict)
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception

            End Try
            If _booNoteAdded Then
                MnuRQNote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                tsbNotes.Text = "Notes"
            End If
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub MnuPMNote_Click(sender As Object, e As EventArgs) Handles MnuPMNote.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Same flow as PO notes, but uses the type "PM" and its own security setting, still
            ' keyed by the PO number.
            If _USERSEC_GLNOTEPM.NoteMode = UserSecurityManager.Note_Mode.ViewOnly Then
                _frmNotes = New frmNotes(DATA_FORM_MODE.VIEW_MODE, "PM", CurrentPO.PONumber, POYear, PODistrict)
            Else
                _frmNotes = New frmNotes(DATA_FORM_MODE.ACTIVE_MODE, "PM", CurrentPO.PONumber, POYear, PODistrict)
            End If
            Try
                _frmNotes.ShowDialog(Me)
            Catch ex As Exception

            End Try
            If _booNoteAdded Then
                MnuPMNote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                tsbNotes.Text = "Notes"
            End If
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub


    '============================================================================================================================
    'End Notes
    '============================================================================================================================

    'PO Info
    'ActiveMode 
    '============================================================================================================================
    Private Sub txtPONumber_Validating(sender As Object, e As CancelEventArgs) Handles txtPONumber.Validating
        ' Checked only in ACTIVE_MODE when the number was not auto-assigned. A blank field passes
        ' untouched.
        If Mode = DATA_FORM_MODE.ACTIVE_MODE Then
            If Not _booAutoNumbered Then
                If Not Me.txtPONumber.Text.Trim = "" Then
                    ' Zero-pads to six digits before validation, so "123" is checked as "000123".
                    Me.txtPONumber.Text = Me.txtPONumber.Text.PadLeft(6, "0"c)
                    If Not ValidPONumber() Then
                        MsgBox("The entered PO Number is not valid.", , "Purchase Order Encumbering")
                        ' Cancelling the Validating event keeps focus in the PO number field until
                        ' a valid number is entered.
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub


    'End  PO Info
    'ActiveMode
    '============================================================================================================================

    'grdMain
    '============================================================================================================================

    Private Sub grdMain_KeyDown(sender As Object, e As KeyEventArgs) Handles grdMain.KeyDown
        If Mode = DATA_FORM_MODE.ACTIVE_MODE Then
            ' Key value 13 is Enter. In ACTIVE_MODE, Enter on the account column opens the account
            ' lookup, and lookup errors are ignored.
            If e.KeyValue = 13 Then
                If grdMain.ColIndex = grdMain.Columns(1).Index Then
                    Try
                        LaunchAccountLookup()
                    Catch ex As Exception

                    End Try

                End If
            End If
        End If
    End Sub

    Private Sub grdMain_MouseClick(sender As Object, e As MouseEventArgs) Handles grdMain.MouseClick
        If Mode = DATA_FORM_MODE.ACTIVE_MODE Then
            Try
                ' A mouse click on the same column opens the same lookup, so the account can be
                ' picked by keyboard or mouse.
                If grdMain.ColIndex = grdMain.Columns(1).Index Then
                    LaunchAccountLookup()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub grdMain_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles grdMain.RowsAdded
        Try
            ' Uses the row count rather than e.RowIndex, so only the last row is filled. For
            ' example, a third row gets index 2, sequence "3.", type "L" and a False modified
            ' flag.
            Dim _localcount As Integer = grdMain.RowCount
            grdMain.SetCellValue(0, _localcount - 1, _localcount & ".")     'Account Line seq#
            grdMain.SetCellValue(1, _localcount - 1, "L")     'Account VarChar W-Work Order - L-GL 
            grdMain.SetCellValue(5, _localcount - 1, False) 'Modified Flag
            EnableDisableFields()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnuReturnAddr_Click(sender As Object, e As EventArgs) Handles tsReturnAdd.Click, mnuReturnAddr.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Copies the address number into the combo's text and focuses the combo.
            cboAddressNum.Text = txtAddNum.Text
            cboAddressNum.Focus()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cboAddressNum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAddressNum.SelectedIndexChanged
        ' Marked dirty before the Try, so even a failed address lookup leaves the form dirty.
        _booDirty = True

        Try
            ' "00" means no additional address: the text is cleared and the tab shows its plain
            ' title.
            If Me.cboAddressNum.Text = "00" Then
                Me.txtAltAddress.Text = ""
                Me.tabExtraAdd.Text = "Additional"
            Else
                ' Otherwise the address is looked up by the combo text. For example, "02" fills
                ' the address and titles the tab "Additional (02)". A failed lookup is swallowed
                ' and leaves the previous text.
                Me.txtAltAddress.Text = Me.CurrVendorAddtlAddresses(Me.cboAddressNum.Text).FormattedAddress
                Me.tabExtraAdd.Text = "Additional (" & Me.cboAddressNum.Text & ")"
            End If
        Catch ex As Exception

        End Try

        ' Runs after the Try, whether or not the address lookup succeeded.
        EnableDisableFields()
    End Sub
    '=====================================================================================================
    '===================================================================
    ' Address navigation buttons
    '===================================================================
    Private Sub tsFirstAdd_Click(sender As Object, e As EventArgs) Handles tsFirstAdd.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Each of the four navigation buttons calls its own Display method under the same busy
            ' guard.
            DisplayFirstVendorAddress()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsPrevAdd_Click(sender As Object, e As EventArgs) Handles tsPrevAdd.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            DisplayPreviousVendorAddress()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsNextAdd_Click(sender As Object, e As EventArgs) Handles tsNextAdd.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            DisplayNextVendorAddress()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsLastAdd_Click(sender As Object, e As EventArgs) Handles tsLastAdd.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            DisplayLastVendorAddress()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    '==================================================================
    '=====================================================================
    ' Vendor ===================================================================
    Private Sub txtVendor_GotFocus(sender As Object, e As EventArgs) Handles txtVendor.GotFocus
        ' Stores the value on entry, so Validated can tell whether the vendor really changed.
        _VendorFieldValue = Me.txtVendor.Text
    End Sub

    Private Sub txtVendor_Validated(sender As Object, e As EventArgs) Handles txtVendor.Validated
        If Not Me.txtVendor.Text.Trim = "" Then
            ' Padding happens before the comparison. If "42" is typed over a field that held
            ' "000042", it pads back to the same value and nothing is reloaded.
            Me.txtVendor.Text = Me.txtVendor.Text.PadLeft(6, "0"c)
        End If
        If _VendorFieldValue <> Me.txtVendor.Text Then
            Me.VendorAddresses()
            ' Deleted is checked after VendorAddresses runs. A deleted vendor clears both
            ' addresses and skips the additional-address and conflict loads.
            If Me._Vendor.Deleted = "Y" Then
                MsgBox("The Vendor is not valid, it is deleted.", , "Purchase Order Encumbering")
                Me.txtVenAddress.Text = ""
                Me.txtRemitAddress.Text = ""
                Exit Sub
            End If
            Me.GetAdditionalAddress()
            Me.GetVendorconflicts()
        End If
    End Sub

    Private Sub btnVendorLookup_Click(sender As Object, e As EventArgs) Handles btnVendorLookup.Click

        Try
            ' This handler has no busy guard. It uses Cursor.Current instead of the form's Cursor.
            Me.DisplayStatus("Loading vendor lookup")
            _SSManager.MessagePanel.Visible = True
            Cursor.Current = Cursors.WaitCursor
            _SSManager.setStatusMessage("Loading vendor lookup")
            ' Lets the status message paint before the lookup setup starts.
            Application.DoEvents()
            ' The lookup wrapper is configured through shared settings: session and port from the
            ' base class, and district and year from this PO.
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.SessionID = TELTANORSystem.TELTANORNetBase.TELTANORClass.SessionID
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.VendorServerPort = TELTANORSystem.TELTANORNetBase.TELTANORClass.Port
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.UserDI = PODistrict
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.UserYR = POYear
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.UserSite = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.DATAName = "VendorList0"
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.DontReturnVendor = False
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.VendorMaint = False
            ' A nonzero result from InitLookup is treated as the lookup already being open, and
            ' the user is asked to close it.
            If TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.InitLookup() <> 0 Then
                MsgBox("TELTANORVendorLookup is currently in use - Please close current TELTANORVendorLookup screen")
            Else
                _SSManager.clearStatusMessage()
                TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.ShowLookUp(Nothing)
                ' After the lookup is shown, the background worker starts only if it is not
                ' already running.
                If Not Me.BackgroundWorker1.IsBusy Then
                    Me.BackgroundWorker1.RunWorkerAsync()
                End If
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception

        End Try
    End Sub


    '===================================================================
    ' End Vendor ===================================================================

    '===================================================================
    ' Menu DeletePO
    '===================================================================
    Private Sub mnuDeletePO_Click(sender As Object, e As EventArgs) Handles mnuDeletePO.Click, tsbDeletePO.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Deletion itself lives in DeletePO. The handler adds only the busy guard and the
            ' cursor handling.
            DeletePO()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuOverridePassword_Click(sender As Object, e As EventArgs) Handles mnuOverridePassword.Click
        If Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Cursor = Cursors.WaitCursor
            ' Runs the override check with True, under the same busy guard as the other menu
            ' items.
            ValidateOverride(True)
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    '===================================================================
    ' End Menu DeletePO
    '===================================================================


    '====================================================
    ' Dirty Events
    '====================================================
#Region "Events Set Dirty Flag"

    Private Sub grdMain_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellValueChanged
        ' Every handler in this region only sets _booDirty, which other form code reads later.
        _booDirty = True
    End Sub

    Private Sub txtDescription_TextChanged(sender As Object, e As EventArgs) Handles txtDescription.TextChanged
        _booDirty = True
    End Sub

    Private Sub dtpPODate_ValueChanged(sender As Object, e As EventArgs) Handles dtpPODate.ValueChanged
        _booDirty = True
    End Sub

    Private Sub txtDatePaid_TextChanged(sender As Object, e As EventArgs) Handles txtDatePaid.TextChanged
        _booDirty = True
    End Sub

    Private Sub cboStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStatus.SelectedIndexChanged
        _booDirty = True
    End Sub

    Private Sub txtVendor_TextChanged(sender As Object, e As EventArgs) Handles txtVendor.TextChanged
        _booDirty = True
    End Sub

    Private Sub txtPOType_TextChanged(sender As Object, e As EventArgs) Handles txtPOType.TextChanged
        _booDirty = True
    End Sub

    Private Sub cboPOType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPOType.SelectedIndexChanged
        _booDirty = True
    End Sub

    Private Sub grdMain_Dirty(Reason As String) Handles grdMain.Dirty
        Try
            'get current column
            If grdMain.GetCurrentColumn = 2 Then
                _booAccountChange = True
            End If

            If grdMain.GetCurrentColumn = 3 Then
                _booAmountChange = True
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region
End Class
