' Recomputes the enabled, visible, editable and tab-stop state of most controls on the requisition
' inspect form from the current Mode, the site-block flag, the user security objects and the
' loaded CurrentReq. Most sections first force their controls off and then turn them on only when
' every nested condition holds, so each call decides those controls afresh. Review mode locks the
' data fields and opens record-level actions such as copy, delete, navigation and the workflow
' commands, while add and update modes open the fields for entry. Browse arrays for additional
' addresses, ship locations and messages drive the first, previous, next and last buttons by
' comparing the current text box value with the array's elements. A catch-all around the whole
' body means an exception partway through leaves earlier settings applied and later ones
' unchanged.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures
Partial Public Class frmRQInspect
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Sections run top to bottom and later ones can overwrite earlier ones. For example, the
	''' routing combo is enabled for update mode early on, then disabled by the review section, and
	''' re-decided in add mode from the draft and CanChangeRounting flags. Reordering sections can
	''' therefore change the final state.
	''' </summary>
	Private Sub EnableDisableFields()

		' Any exception in the body ends the method silently through the outer Catch. Controls set
		' before the failure keep their new state, and controls in later sections keep whatever
		' state they had before the call.
		Try

            ' A requisition blocked by site loses the Items menu and button. The same flag gates
            ' PO quick view, notes, Change and every review-mode workflow action below.
            If _booREQBlockedBySite Then
                mnuItems.Enabled = False
                tsbItems.Enabled = False
            Else
                mnuItems.Enabled = True
                tsbItems.Enabled = True
            End If
            ' The address, ship and begin/end message strips are always shown. Whether their
            ' buttons are enabled is decided further down from the browse arrays.
            tsAddAddress.Visible = True
            tsShip.Visible = True
            tsBegMess.Visible = True
            tsEndMess.Visible = True

            ' The discount label, percent sign and text box are hidden only when the server data
            ' type, after trimming surrounding spaces, equals "MPE". Add and update modes still
            ' set txtDiscount editable, so only visibility depends on this check.
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then
                lblDiscount.Visible = False
                lblPercent.Visible = False
                txtDiscount.Visible = False
            Else
                lblDiscount.Visible = True
                lblPercent.Visible = True
                txtDiscount.Visible = True
            End If
			' Remote entry users do not see the released combo or its label. In update mode the
			' combo is also made non-editable for them.
			If _USERSEC_GUIPURCH.RemoteEntryUser Then
				cboReleased.Visible = False
				lblReleased.Visible = False
			Else
				cboReleased.Visible = True
				lblReleased.Visible = True
			End If
            ' PO quick view needs review mode and an unblocked requisition. In add and update
            ' modes it is always off.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                If _booREQBlockedBySite Then
                    mnuPOQuickView.Enabled = False
                    tsbPOQuickView.Enabled = False
                Else
                    mnuPOQuickView.Enabled = True
                    tsbPOQuickView.Enabled = True
                End If
            Else
                mnuPOQuickView.Enabled = False
                tsbPOQuickView.Enabled = False
            End If
            ' Notes are off in update mode. In add and review modes they are off only for a
            ' site-blocked requisition.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_UPDATE Then
                tsbNotes.Enabled = False
            Else
                If _booREQBlockedBySite Then
                    tsbNotes.Enabled = False
                Else
                    tsbNotes.Enabled = True
                End If
            End If
            ' The date paid, printed and change order labels are hidden only in update mode. Add
            ' and review modes both show them.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_UPDATE Then
                tslDatePaid.Visible = False
                tslPrinted.Visible = False
                tslChangeOrder.Visible = False
            Else
                tslDatePaid.Visible = True
                tslPrinted.Visible = True
                tslChangeOrder.Visible = True
            End If
            ' Routing visibility follows booRoutingEnabled alone. Whether the combo is enabled is
            ' set per mode in the sections that follow.
            If booRoutingEnabled Then
                cboRouting.Visible = True
                lblRouting.Visible = True
            Else
                cboRouting.Visible = False
                lblRouting.Visible = False
            End If
            ' This only turns the combo on. It is never turned off here, so in other modes the
            ' value stays until the review or add section sets it.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_UPDATE Then
                cboRouting.Enabled = True
            End If
            ' Vendor lookup is disabled only in review mode, so add and update both allow it.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                btnVendorLookup.Enabled = False
            Else
                btnVendorLookup.Enabled = True
            End If

            ' Each of the four navigation pairs is first forced off and then enabled only in
            ' review mode, when the owning form reports the matching button as enabled. A form
            ' without an Owner keeps all four off. An Owner of another form type makes CType
            ' throw, which ends the method through the outer Catch.
            mnuFirst.Enabled = False
            tsbFirst.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                If Not IsNothing(Owner) Then
                    If CType(Owner, frmMain).FirstButtonEnabled Then
                        mnuFirst.Enabled = True
                        tsbFirst.Enabled = True
                    End If
                End If
            End If

            ' Previous follows the same rule as First, using frmMain.PreviousButtonEnabled.
            mnuPrevious.Enabled = False
            tsbPrevious.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                If Not IsNothing(Owner) Then
                    If CType(Owner, frmMain).PreviousButtonEnabled Then
                        mnuPrevious.Enabled = True
                        tsbPrevious.Enabled = True
                    End If
                End If
            End If

            ' Next mirrors the owner's NextButtonEnabled under the same review-mode and Owner
            ' checks.
            mnuNext.Enabled = False
            tsbNext.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                If Not IsNothing(Owner) Then
                    If CType(Owner, frmMain).NextButtonEnabled Then
                        mnuNext.Enabled = True
                        tsbNext.Enabled = True
                    End If
                End If
            End If

            ' Last mirrors the owner's LastButtonEnabled under the same review-mode and Owner
            ' checks.
            mnuLast.Enabled = False
            tsbLast.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                If Not IsNothing(Owner) Then
                    If CType(Owner, frmMain).LastButtonEnabled Then
                        mnuLast.Enabled = True
                        tsbLast.Enabled = True
                    End If
                End If
            End If
            ' In review mode every save variant, Inspect and the override password are disabled,
            ' and Change is decided separately.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                mnuSave.Enabled = False
                tsbSave.Enabled = False
                mnuSaveDraft.Enabled = False
                tsbSaveDraft.Enabled = False
                tsbSaveAndReturn.Enabled = False
                mnuSaveAndReturn.Enabled = False
                mnuInspect.Enabled = False
                tsbInspect.Enabled = False
                mnuOverridePassword.Enabled = False
                If _booREQBlockedBySite Then
                    mnuChange.Enabled = False
                    tsbChange.Enabled = False
                Else
                    ' Change needs an unblocked requisition, an update error type of "W" or "Y",
                    ' and a user who is not an InspectUser. For example, with type "W" and
                    ' InspectUser True, Change stays disabled.
                    If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y" Then
                        If _USERSEC_GUIPURCH.InspectUser Then
                            mnuChange.Enabled = False
                            tsbChange.Enabled = False
                        Else
                            mnuChange.Enabled = True
                            tsbChange.Enabled = True
                        End If
                    Else
                        mnuChange.Enabled = False
                        tsbChange.Enabled = False
                    End If
                End If
                ' Review mode forces routing off, which overrides any earlier enabling, and then
                ' locks the main group.
                cboRouting.Enabled = False
                SetGroupToReadOnly(grpMain)
                ' These three text boxes lose their tab stops after the group is set read-only.
                txtPONumber.TabStop = False
                txtControl.TabStop = False
                txtReqNum.TabStop = False
                ' The ColumnCount guard skips the column lookups when the grid has no columns yet.
                ' The add and update sections do the same lookups without this guard.
                If grdMain.ColumnCount > 0 Then
                    grdMain.Columns("Account").ReadOnly = True
                    grdMain.Columns("Percent").ReadOnly = True
                End If
                ' All ten begin and end message combos become non-editable. Add and update modes
                ' set the same ten back to editable.
                cboBeg1.Editable = False
                cboBeg2.Editable = False
                cboBeg3.Editable = False
                cboBeg4.Editable = False
                cboBeg5.Editable = False
                cboEnd1.Editable = False
                cboEnd2.Editable = False
                cboEnd3.Editable = False
                cboEnd4.Editable = False
                cboEnd5.Editable = False
            End If
            ' Add mode starts from SetGroupToReadOnly, as review does, and then makes individual
            ' fields editable one by one. This differs from update mode, which starts from
            ' SetGroupToEditable.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_ADD Then
                mnuSave.Enabled = True
                tsbSave.Enabled = True
                ' Save Draft in add mode requires all of the following: a draft requisition, draft
                ' mode not disabled in _USERSEC_PXENCD, and a remote entry user. For example, a
                ' draft opened by a user who is not a remote entry user leaves Save Draft off.
                ' Update mode applies the last two checks without requiring IsADraft.
                If CurrentReq.IsADraft Then
                    If _USERSEC_PXENCD.DisableDraftMode Then
                        mnuSaveDraft.Enabled = False
                        tsbSaveDraft.Enabled = False
                    Else
                        If _USERSEC_GUIPURCH.RemoteEntryUser Then
                            mnuSaveDraft.Enabled = True
                            tsbSaveDraft.Enabled = True
                        Else
                            mnuSaveDraft.Enabled = False
                            tsbSaveDraft.Enabled = False
                        End If
                    End If
                Else
                    mnuSaveDraft.Enabled = False
                    tsbSaveDraft.Enabled = False
                End If
                tsbSaveAndReturn.Enabled = True
                mnuSaveAndReturn.Enabled = True
                mnuInspect.Enabled = True
                tsbInspect.Enabled = True
                ' Change is never available while adding, and the override password is always
                ' allowed.
                mnuChange.Enabled = False
                tsbChange.Enabled = False
                mnuOverridePassword.Enabled = True
                SetGroupToReadOnly(grpMain)
                ' PO and control numbers start locked in add mode. The control number reopens only
                ' when the trimmed server data type is "QDBI" and the user has
                ' ControlNumberCanBeEntered.
                txtPONumber.Editable = False
                txtPONumber.TabStop = False
                txtControl.TabStop = False
                txtControl.Editable = False
                If _MySocketProxy.ServerDataType.Trim = "QDBI" Then
                    If _USERSEC_GUIPURCH.ControlNumberCanBeEntered Then
                        txtControl.TabStop = True
                        txtControl.Editable = True
                    End If
                End If
                ' Routing is always enabled for a draft. For a non-draft it follows
                ' CanChangeRounting, so a non-draft that cannot change routing keeps the combo
                ' disabled but still editable.
                If CurrentReq.IsADraft Then
                    cboRouting.Enabled = True
                Else
                    If CurrentReq.CanChangeRounting Then
                        cboRouting.Enabled = True
                    Else
                        cboRouting.Enabled = False
                    End If
                End If
                cboRouting.Editable = True
                txtReqNum.Editable = False
                txtReqNum.TabStop = False
                dtpRemoteDate.Editable = True
                cboConfirm.Editable = True
                txtDescription.Editable = True
                txtVendor.Editable = True
                cboAddressNum.Editable = True
                ' _EditPOType "Y" selects the PO type combo, otherwise the text box. The matching
                ' visibility swap happens after the mode sections.
                If _EditPOType = "Y" Then
                    cboPOType.Editable = True
                Else
                    txtPOType.Editable = True
                End If
                cboShipLoc.Editable = True
                txtShipping.Editable = True
                txtSubmittedBy.Editable = True
                txtTax.Editable = True
                txtDiscount.Editable = True
                cboReleased.Editable = True
                ' When a site is required, the site combo gets a tab stop and becomes editable.
                ' Otherwise the combo is locked without a tab stop. txtSite is editable in both
                ' cases.
                If _USERSEC_PXENCM.SiteRequired Then
                    cboSite.TabStop = True
                    cboSite.Editable = True
                    txtSite.Editable = True
                Else
                    cboSite.TabStop = False
                    cboSite.Editable = False
                    txtSite.Editable = True
                End If
                cboBuyer.Editable = True
                txtBuyer.Editable = True
                dtpDelDate.Editable = True
                dtpMiscDate.Editable = True
                txtTerms.Editable = True
                txtFOB.Editable = True
                txtMisc.Editable = True
                txtRoom.Editable = True
                txtProg.Editable = True
                cboCommodity.Editable = True
                cboBeg1.Editable = True
                cboBeg2.Editable = True
                cboBeg3.Editable = True
                cboBeg4.Editable = True
                cboBeg5.Editable = True
                cboEnd1.Editable = True
                cboEnd2.Editable = True
                cboEnd3.Editable = True
                cboEnd4.Editable = True
                cboEnd5.Editable = True
                ' The Account and Percent grid columns are opened for editing in add mode.
                grdMain.Columns("Account").ReadOnly = False
                grdMain.Columns("Percent").ReadOnly = False
            End If
            ' Update mode enables save and Save and Return. It opens Save Draft under the same
            ' draft-mode and remote-entry checks used in add mode, but does not require IsADraft.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_UPDATE Then
                mnuSave.Enabled = True
                tsbSave.Enabled = True
                If _USERSEC_PXENCD.DisableDraftMode Then
                    mnuSaveDraft.Enabled = False
                    tsbSaveDraft.Enabled = False
                Else
                    If _USERSEC_GUIPURCH.RemoteEntryUser Then
                        mnuSaveDraft.Enabled = True
                        tsbSaveDraft.Enabled = True
                    Else
                        mnuSaveDraft.Enabled = False
                        tsbSaveDraft.Enabled = False
                    End If
                End If
                tsbSaveAndReturn.Enabled = True
                mnuSaveAndReturn.Enabled = True
                mnuInspect.Enabled = False
                tsbInspect.Enabled = False
                mnuChange.Enabled = False
                tsbChange.Enabled = False
                mnuOverridePassword.Enabled = True
                ' Starting from an editable group, the following steps relock individual fields
                ' depending on numbering and user type.
                SetGroupToEditable(grpMain)
                ' The requisition number can be typed only when requisitions are not
                ' auto-numbered.
                If _booRQAutoNumbered Then
                    txtReqNum.Editable = False
                    txtReqNum.TabStop = False
                Else
                    txtReqNum.Editable = True
                    txtReqNum.TabStop = True
                End If
                ' Remote entry users can never edit the PO number. For other users, an
                ' auto-numbered PO is editable only while the override checkbox is checked. For
                ' example, auto-numbered and unchecked means locked, while not auto-numbered means
                ' always editable.
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    txtPONumber.Editable = False
                    txtPONumber.TabStop = False
                Else
                    If _booPOAutoNumbered Then
                        If chkPOOverride.Checked Then
                            txtPONumber.Editable = True
                            txtPONumber.TabStop = True
                        Else
                            txtPONumber.Editable = False
                            txtPONumber.TabStop = False
                        End If
                    Else
                        txtPONumber.Editable = True
                        txtPONumber.TabStop = True
                    End If
                End If
                ' The control number uses the same rule as add mode: locked unless the server type
                ' is "QDBI" and the user may enter control numbers.
                txtControl.TabStop = False
                txtControl.Editable = False
                If _MySocketProxy.ServerDataType.Trim = "QDBI" Then
                    If _USERSEC_GUIPURCH.ControlNumberCanBeEntered Then
                        txtControl.TabStop = True
                        txtControl.Editable = True
                    End If
                End If
                cboRouting.Editable = True
                dtpRemoteDate.Editable = True
                cboConfirm.Editable = True
                txtDescription.Editable = True
                txtVendor.Editable = True
                cboAddressNum.Editable = True
                If _EditPOType = "Y" Then
                    cboPOType.Editable = True
                Else
                    txtPOType.Editable = True
                End If
                cboShipLoc.Editable = True
                txtShipping.Editable = True
                txtSubmittedBy.Editable = True
                txtTax.Editable = True
                txtDiscount.Editable = True
                ' Unlike add mode, update mode also locks the released combo for remote entry
                ' users, on top of hiding it.
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    cboReleased.Editable = False
                Else
                    cboReleased.Editable = True
                End If
                ' The site handling here matches add mode: SiteRequired decides whether the combo
                ' is editable, and txtSite stays editable either way.
                If _USERSEC_PXENCM.SiteRequired Then
                    cboSite.TabStop = True
                    cboSite.Editable = True
                    txtSite.Editable = True
                Else
                    cboSite.TabStop = False
                    cboSite.Editable = False
                    txtSite.Editable = True
                End If
                cboBuyer.Editable = True
                txtBuyer.Editable = True
                dtpDelDate.Editable = True
                dtpMiscDate.Editable = True
                txtTerms.Editable = True
                txtFOB.Editable = True
                txtMisc.Editable = True
                txtRoom.Editable = True
                txtProg.Editable = True
                cboCommodity.Editable = True
                cboBeg1.Editable = True
                cboBeg2.Editable = True
                cboBeg3.Editable = True
                cboBeg4.Editable = True
                cboBeg5.Editable = True
                cboEnd1.Editable = True
                cboEnd2.Editable = True
                cboEnd3.Editable = True
                cboEnd4.Editable = True
                cboEnd5.Editable = True
                grdMain.Columns("Account").ReadOnly = False
                grdMain.Columns("Percent").ReadOnly = False
            End If

            ' This swap runs in every mode. It shows the same PO type control that the add and
            ' update sections made editable.
            If _EditPOType = "Y" Then
                txtPOType.Visible = False
                cboPOType.Visible = True
            Else
                txtPOType.Visible = True
                cboPOType.Visible = False
            End If
			' BuyerCodeRequired shows the buyer combo and hides the text box, otherwise the
			' reverse. Both are made editable in add and update modes, so visibility alone picks
			' which one the user works with.
			If _USERSEC_PXENCM.BuyerCodeRequired Then
				cboBuyer.Visible = True
				txtBuyer.Visible = False
			Else
				cboBuyer.Visible = False
				txtBuyer.Visible = True
			End If
			' In update mode the audit label, Inspect and Change are hidden rather than only
			' disabled. In other modes they are shown, and their enablement comes from the mode
			' sections above.
			If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_UPDATE Then
				tslAudit.Visible = False
				mnuInspect.Visible = False
				tsbInspect.Visible = False
				mnuChange.Visible = False
				tsbChange.Visible = False
			Else
				tslAudit.Visible = True
				mnuInspect.Visible = True
				tsbInspect.Visible = True
				mnuChange.Visible = True
				tsbChange.Visible = True
			End If

			' Delete row is off in review mode. Otherwise it needs at least two grid rows. For
			' example, RowCount 1 disables it and RowCount 2 enables it.
			If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
				mnuDeleteRow.Enabled = False
				tsbDeleteRow.Enabled = False
			Else
				If grdMain.RowCount < 2 Then
					mnuDeleteRow.Enabled = False
					tsbDeleteRow.Enabled = False
				Else
					mnuDeleteRow.Enabled = True
					tsbDeleteRow.Enabled = True
				End If
			End If
			If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
				mnuAddRow.Enabled = False
				tsbAddRow.Enabled = False
			Else
				' Add row is off in review mode. Otherwise it is disabled once the grid holds 40
				' or more rows. For example, 39 rows leaves it enabled and 40 rows disables it.
				If grdMain.RowCount > 39 Then
					mnuAddRow.Enabled = False
					tsbAddRow.Enabled = False
				Else
					mnuAddRow.Enabled = True
					tsbAddRow.Enabled = True
				End If
			End If
			' The additional-address buttons are decided only when VendorHasAddtlAddresses returns
			' True. Otherwise every address button and the return-address menu are turned off.
			If VendorHasAddtlAddresses() Then
				' Return to the selected address is never offered in review mode.
				If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
					tsReturnAdd.Enabled = False
                    mnuReturnAddr.Enabled = False
				Else
					' Only the first two characters of cboAddressNum.Text are compared with
					' txtAddNum; a shorter text is compared whole.
					If txtAddNum.Text = Microsoft.VisualBasic.Left(cboAddressNum.Text, 2) Then
						tsReturnAdd.Enabled = False
						mnuReturnAddr.Enabled = False
					Else
						tsReturnAdd.Enabled = True
                        mnuReturnAddr.Enabled = True
                    End If
				End If
				' First is enabled only when the array has more than one element (UBound greater
				' than 0) and its first element differs from txtAddNum. With a single element,
				' UBound is 0, so both First and Last stay off.
				tsFirstAdd.Enabled = False
				If UBound(_browseAddtlAddresses) > 0 Then
					If _browseAddtlAddresses(0) <> txtAddNum.Text Then
						tsFirstAdd.Enabled = True
					End If
				End If
				tsLastAdd.Enabled = False
				If UBound(_browseAddtlAddresses) > 0 Then
					If _browseAddtlAddresses(UBound(_browseAddtlAddresses)) <> txtAddNum.Text Then
						tsLastAdd.Enabled = True
					End If
				End If

                ' These locals hold the search result that decides Previous and Next for the
                ' address browse.
                Dim intFieldIndex As Integer = 0
                Dim intEndOfArray As Integer = UBound(_browseAddtlAddresses)
                Dim intX As Integer = 0

                tsNextAdd.Enabled = False
                tsPrevAdd.Enabled = False

                '"y" in comment below is equal to the current value in the textbox
                For intFieldIndex = 0 To intEndOfArray
                    ' This finds the first index whose value equals txtAddNum. For example, with
                    ' {"01","02","03"}: "02" gives index 1, so both Previous and Next are on; "03"
                    ' gives Previous on and Next off. A value not in the array leaves the index at
                    ' 0, so Previous is off and Next is on.
                    If _browseAddtlAddresses(intFieldIndex) = txtAddNum.Text Then
                        intX = intFieldIndex '"x" in comment below is equal to the array index of "y"
                        Exit For
                    End If
                Next intFieldIndex

                If intX > 0 Then 'if x is not the first element of the array enable previous
                    tsPrevAdd.Enabled = True
                End If
                ' With a one-element array, the index 0 equals the last index, so Next stays off.
                If intX <> intEndOfArray Then 'if x is not the last element of the array enable next
                    tsNextAdd.Enabled = True
                End If
            Else
                'Road Test 3.0.36.9
                'Turn everything off
                mnuReturnAddr.Enabled = False
				' Without additional addresses, all address navigation is disabled.
				tsReturnAdd.Enabled = False
				tsFirstAdd.Enabled = False
				tsLastAdd.Enabled = False
				tsNextAdd.Enabled = False
				tsPrevAdd.Enabled = False
            End If

            'Road Test 3.0.36.11
            If Not IsNothing(_browseShipLocation) Then
                ' A Nothing ship array skips this whole block, so the ship buttons keep their
                ' previous state. An array whose first slot is Nothing turns them all off.
                If _browseShipLocation(0) IsNot Nothing Then
                    Dim intFieldIndex As Integer
                    Dim intEndOfArray As Integer
                    Dim intX As Integer

                    If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                        tsReturnShip.Enabled = False
                    Else
                        ' SelectedValue can be Nothing, which makes ToString throw. The local
                        ' Catch keeps the value as an empty string, so the comparison still runs
                        ' and the outer Try is not triggered.
                        Dim curValue_browse As String = ""
                        Try
                            curValue_browse = cboShipLoc.SelectedValue.ToString
                        Catch ex As Exception
                            'do nothing
                        End Try
                        ' Return ship is offered only when the ship number differs from the
                        ' combo's selected value. In review mode it is always off.
                        If txtShipNum.Text = curValue_browse Then
                            tsReturnShip.Enabled = False
                        Else
                            tsReturnShip.Enabled = True
                        End If
                    End If
                    tsFirstShip.Enabled = False
                    ' First and Last follow the same rule as the address browse: they need more
                    ' than one element and a current value that is not already at that end.
                    If UBound(_browseShipLocation) > 0 Then
                        If _browseShipLocation(0) <> txtShipNum.Text Then
                            tsFirstShip.Enabled = True
                        End If
                    End If
                    tsLastShip.Enabled = False
                    If UBound(_browseShipLocation) > 0 Then
                        If _browseShipLocation(UBound(_browseShipLocation)) <> txtShipNum.Text Then
                            tsLastShip.Enabled = True
                        End If
                    End If

                    intFieldIndex = 0
                    intEndOfArray = UBound(_browseShipLocation)
                    intX = 0

                    tsNextShip.Enabled = False
                    tsPrevShip.Enabled = False

                    '"y" in comment below is equal to the current value in the textbox
                    For intFieldIndex = 0 To intEndOfArray
                        ' Locating txtShipNum sets Previous and Next exactly as in the address
                        ' browse. An unmatched value counts as index 0.
                        If _browseShipLocation(intFieldIndex) = txtShipNum.Text Then
                            intX = intFieldIndex '"x" in comment below is equal to the array index of "y"
                            Exit For
                        End If
                    Next intFieldIndex

                    If intX > 0 Then 'if x is not the first element of the array enable previous
                        tsPrevShip.Enabled = True
                    End If
                    If intX <> intEndOfArray Then 'if x is not the last element of the array enable next
                        tsNextShip.Enabled = True
                    End If

                Else
                    'Turn everything off
                    tsReturnShip.Enabled = False
                    tsFirstShip.Enabled = False
                    tsLastShip.Enabled = False
                    tsNextShip.Enabled = False
                    tsPrevShip.Enabled = False
                End If
            End If

            'RTP 0.116
            If Not IsNothing(_browseMessages) Then
                ' One message array serves both the begin and end browses. The ten message buttons
                ' are all off in review mode and all on otherwise.
                If _browseMessages(0) IsNot Nothing Then
                    If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                        tsBeg1.Enabled = False
                        tsBeg2.Enabled = False
                        tsBeg3.Enabled = False
                        tsBeg4.Enabled = False
                        tsBeg5.Enabled = False
                        tsEnd1.Enabled = False
                        tsEnd2.Enabled = False
                        tsEnd3.Enabled = False
                        tsEnd4.Enabled = False
                        tsEnd5.Enabled = False
                    Else
                        tsEnd1.Enabled = True
                        tsEnd2.Enabled = True
                        tsEnd3.Enabled = True
                        tsEnd4.Enabled = True
                        tsEnd5.Enabled = True
                        tsBeg1.Enabled = True
                        tsBeg2.Enabled = True
                        tsBeg3.Enabled = True
                        tsBeg4.Enabled = True
                        tsBeg5.Enabled = True
                    End If

                    tsFirstBeg.Enabled = False
                    tsPrevBeg.Enabled = False
                    tsFirstEnd.Enabled = False
                    tsPrevEnd.Enabled = False
                    ' Unlike the address and ship browses, Previous and Next here are not taken
                    ' from the current value's position. First and Previous turn on together
                    ' whenever the current ID is not the first element. For example, with
                    ' {"A","B"} and begin ID "A", First and Previous are off while Last and Next
                    ' are on.
                    If UBound(_browseMessages) > 0 Then
                        If _browseMessages(0) <> txtBegID.Text Then
                            tsFirstBeg.Enabled = True
                            tsPrevBeg.Enabled = True
                        End If

                        If _browseMessages(0) <> txtEndID.Text Then
                            tsFirstEnd.Enabled = True
                            tsPrevEnd.Enabled = True
                        End If
                    End If

                    ' Last and Next pair the same way against the final element, separately for
                    ' the begin ID and the end ID.
                    tsLastBeg.Enabled = False
                    tsNextBeg.Enabled = False
                    tsLastEnd.Enabled = False
                    tsNextEnd.Enabled = False
                    If UBound(_browseMessages) > 0 Then
                        If _browseMessages(UBound(_browseMessages)) <> txtBegID.Text Then
                            tsLastBeg.Enabled = True
                            tsNextBeg.Enabled = True
                        End If
                        If _browseMessages(UBound(_browseMessages)) <> txtEndID.Text Then
                            tsLastEnd.Enabled = True
                            tsNextEnd.Enabled = True
                        End If
                    End If
                Else
                    ' A first slot of Nothing disables every begin and end message button. A
                    ' Nothing array leaves them unchanged, because the outer If has no Else.
                    tsFirstBeg.Enabled = False
                    tsPrevBeg.Enabled = False
                    tsNextBeg.Enabled = False
                    tsLastBeg.Enabled = False
                    tsBeg1.Enabled = False
                    tsBeg2.Enabled = False
                    tsBeg3.Enabled = False
                    tsBeg4.Enabled = False
                    tsBeg5.Enabled = False

                    tsFirstEnd.Enabled = False
                    tsPrevEnd.Enabled = False
                    tsNextEnd.Enabled = False
                    tsLastEnd.Enabled = False
                    tsEnd1.Enabled = False
                    tsEnd2.Enabled = False
                    tsEnd3.Enabled = False
                    tsEnd4.Enabled = False
                    tsEnd5.Enabled = False
                End If
            End If

            ' The PO note needs a note mode other than Disabled and a real PO number: not Nothing,
            ' not "000000", not blank, and not the "*New*" placeholder after trimming.
            MnuPONote.Enabled = False
            If _USERSEC_GLNOTEPO.NoteMode <> UserSecurityManager.Note_Mode.Disabled Then
                ' A Nothing PONumber leaves the note off instead of reaching Trim.
                If Not IsNothing(CurrentReq.PONumber) AndAlso CurrentReq.PONumber <> "000000" AndAlso CurrentReq.PONumber.Trim <> "" AndAlso CurrentReq.PONumber.Trim <> "*New*" Then
                    MnuPONote.Enabled = True
                End If
            End If

            ' The requisition note checks only that the number is not "000000". It has no Nothing
            ' or blank check, unlike the PO and PM notes.
            MnuRQNote.Enabled = False
            If _USERSEC_GLNOTERQ.NoteMode <> UserSecurityManager.Note_Mode.Disabled Then
                If CurrentReq.ReqNumber <> "000000" Then
                    MnuRQNote.Enabled = True
                End If
            End If

            ' The PM note applies the same PO-number rules as the PO note, under its own security
            ' object.
            MnuPMNote.Enabled = False
            If _USERSEC_GLNOTEPM.NoteMode <> UserSecurityManager.Note_Mode.Disabled Then
                If Not IsNothing(CurrentReq.PONumber) AndAlso CurrentReq.PONumber <> "000000" AndAlso CurrentReq.PONumber.Trim <> "" AndAlso CurrentReq.PONumber.Trim <> "*New*" Then
                    MnuPMNote.Enabled = True
                End If
            End If

            ' Reset print date needs review mode, an unblocked requisition, CanResetPrintDate, a
            ' global flag other than "R", an update error type of "W" or "Y", and a print date
            ' that is neither "N/A" nor blank.
            mnuResetPrintDate.Enabled = False
            tsbResetPrintDate.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If _USERSEC_GUIPURCH.CanResetPrintDate Then
                    If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                        If CurrentReq.DatePrinted <> "N/A" AndAlso CurrentReq.DatePrinted.Trim <> "" Then
                            mnuResetPrintDate.Enabled = True
                            tsbResetPrintDate.Enabled = True
                        End If
                    End If
                End If
            End If

            ' Sign off to purchasing is limited to remote admin users, under the same review,
            ' block, global-flag and update-type checks.
            mnuSignOffToPurch.Enabled = False
            tsbSignOffToPurch.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If _USERSEC_GUIPURCH.RemoteAdminUser Then
                    If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                        mnuSignOffToPurch.Enabled = True
                        tsbSignOffToPurch.Enabled = True
                    End If
                End If
            End If


            ' Transfer back requires a user who can unapprove and is not a remote entry user,
            ' acting on a requisition flagged as remote.
            mnuTransferBack.Enabled = False
            tsbTransferBack.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If _USERSEC_GUIPURCH.CanUnapproveUser Then
                    If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                        If _USERSEC_GUIPURCH.RemoteEntryUser = False Then
                            If CurrentReq.IsRemoteRequisition = True Then
                                mnuTransferBack.Enabled = True
                                tsbTransferBack.Enabled = True
                            End If
                        End If
                    End If
                End If
            End If

            ' Assign PO is offered when the PO number is "000000" or blank. Because Or evaluates
            ' both sides, a Nothing PONumber makes Trim throw. The local Catch keeps only this
            ' action off and lets the later sections run.
            mnuAssignPOToReq.Enabled = False
            tsbAssignPOToReq.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If _USERSEC_GUIPURCH.CanAssignPONumber Then
                    If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                        If _USERSEC_GUIPURCH.RemoteEntryUser = False Then
                            Try
                                If CurrentReq.PONumber = "000000" Or CurrentReq.PONumber.Trim = "" Then
                                    mnuAssignPOToReq.Enabled = True
                                    tsbAssignPOToReq.Enabled = True
                                End If
                            Catch ex As Exception
                                'do nothing
                            End Try
                        End If
                    End If
                End If
            End If

            ' Hold and Return to origin are enabled together, only for remote admin users on
            ' remote requisitions.
            mnuHoldReq.Enabled = False
            tsbHoldReq.Enabled = False
            mnuReturnToOrigin.Enabled = False
            tsbReturnToOrigin.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If _USERSEC_GUIPURCH.RemoteAdminUser Then
                    If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                        If CurrentReq.IsRemoteRequisition = True Then
                            mnuHoldReq.Enabled = True
                            tsbHoldReq.Enabled = True
                            mnuReturnToOrigin.Enabled = True
                            tsbReturnToOrigin.Enabled = True
                        End If
                    End If
                End If
            End If

            ' Cancel is offered only while no PO exists, meaning the trimmed number is blank or
            ' "000000", and the requisition is not already cancelled. A Nothing PONumber keeps it
            ' off.
            mnuCancelReq.Enabled = False
            tsbCancelReq.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                    If Not IsNothing(CurrentReq.PONumber) Then
                        If CurrentReq.PONumber.Trim = "" Or CurrentReq.PONumber.Trim = "000000" Then      'cannot cancel a REQ if a PO already exists
                            If Not CurrentReq.IsCancelledReq Then
                                mnuCancelReq.Enabled = True
                                tsbCancelReq.Enabled = True
                            End If
                        End If
                    End If
                End If
            End If

            ' The cancelled label depends only on the requisition, not on the mode or security.
            If CurrentReq.IsCancelledReq Then
                tslCancelled.Visible = True
            Else
                tslCancelled.Visible = False
            End If

            ' Board action needs ChangeBoardUser or ChangeBudgetBoardOK. The budget action below
            ' accepts ChangeBudgetUser or the same shared flag, so ChangeBudgetBoardOK alone opens
            ' both actions.
            mnuBoardActionUpdate.Enabled = False
            tsbBoardActionUpdate.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If _USERSEC_GUIPURCH.RemoteEntryUser = False Then
                    If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                        If _USERSEC_GUIPURCH.ChangeBoardUser Or _USERSEC_GUIPURCH.ChangeBudgetBoardOK Then
                            mnuBoardActionUpdate.Enabled = True
                            tsbBoardActionUpdate.Enabled = True
                        End If
                    End If
                End If
            End If

            mnuBudgetAction.Enabled = False
            tsbBudgetAction.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If _USERSEC_GUIPURCH.RemoteEntryUser = False Then
                    If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                        If _USERSEC_GUIPURCH.ChangeBudgetUser Or _USERSEC_GUIPURCH.ChangeBudgetBoardOK Then
                            mnuBudgetAction.Enabled = True
                            tsbBudgetAction.Enabled = True
                        End If
                    End If
                End If
            End If

            ' Hold or unapprove applies only to a released requisition (ReleasedFlag "Y"), for a
            ' user who can unapprove and is not a remote entry user.
            mnuHoldUnapprove.Enabled = False
            tsbHoldUnapprove.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                    If Not _USERSEC_GUIPURCH.RemoteEntryUser Then
                        If _USERSEC_GUIPURCH.CanUnapproveUser Then
                            If CurrentReq.ReleasedFlag = "Y" Then
                                mnuHoldUnapprove.Enabled = True
                                tsbHoldUnapprove.Enabled = True
                            End If
                        End If
                    End If
                End If
            End If

            ' Inspect BBP depends only on review mode and the site block, with no security checks.
            mnuInspectBBP.Enabled = False
            tsbInspectBBP.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                mnuInspectBBP.Enabled = True
                tsbInspectBBP.Enabled = True
            End If

            ' Delete requisition needs only review mode, no site block, a global flag other than
            ' "R", and update type "W" or "Y".
            mnuDeleteReq.Enabled = False
            tsbDeleteReq.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite Then
                If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                    mnuDeleteReq.Enabled = True
                    tsbDeleteReq.Enabled = True
                End If
            End If


            ' Status is available only when routing is enabled.
            mnuStatus.Enabled = False
            tsbStatus.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW And Not _booREQBlockedBySite AndAlso booRoutingEnabled Then
                mnuStatus.Enabled = True
                tsbStatus.Enabled = True
            End If

            ' Copy checks the add error type rather than the update type. It also requires that
            ' adding is not disabled in _USERSEC_PXENCD and that a group was found for the user.
            mnuCopy.Enabled = False
            tsbCopy.Enabled = False
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                If Not _booREQBlockedBySite Then
                    If __GlobalSecurityFlag <> "R" Then
                        If DIYRPOXDSecurity.CanAddReqErrorType = "W" OrElse DIYRPOXDSecurity.CanAddReqErrorType = "Y" Then
                            If Not _USERSEC_PXENCD.DisableAdd Then
                                If _GroupFoundForUser Then
                                    mnuCopy.Enabled = True
                                    tsbCopy.Enabled = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            'Road 3.0.30.28 BEG
            tabBegin.Text = "Beg Message"
            ' Both tab titles are reset on every call. An asterisk is then appended when any of
            ' the five combos has a non-blank SelectedValue. For example, if only cboBeg3 holds a
            ' value, the title is "Beg Message*". Or evaluates all five terms, while AndAlso keeps
            ' a Nothing value from reaching ToString.
            tabEnd.Text = "End Message"
			Try
				If (cboBeg1.SelectedValue IsNot Nothing AndAlso cboBeg1.SelectedValue.ToString.Trim <> "") _
				Or (cboBeg2.SelectedValue IsNot Nothing AndAlso cboBeg2.SelectedValue.ToString.Trim <> "") _
				Or (cboBeg3.SelectedValue IsNot Nothing AndAlso cboBeg3.SelectedValue.ToString.Trim <> "") _
				Or (cboBeg4.SelectedValue IsNot Nothing AndAlso cboBeg4.SelectedValue.ToString.Trim <> "") _
				Or (cboBeg5.SelectedValue IsNot Nothing AndAlso cboBeg5.SelectedValue.ToString.Trim <> "") Then
					tabBegin.Text = "Beg Message*"
				End If
			Catch ex As Exception
				'do not change the message
			End Try
			' The end tab gets the same marker. If any term throws, the Catch leaves the plain
			' title set above.
			Try
				If (cboEnd1.SelectedValue IsNot Nothing AndAlso cboEnd1.SelectedValue.ToString.Trim <> "") _
				Or (cboEnd2.SelectedValue IsNot Nothing AndAlso cboEnd2.SelectedValue.ToString.Trim <> "") _
				Or (cboEnd3.SelectedValue IsNot Nothing AndAlso cboEnd3.SelectedValue.ToString.Trim <> "") _
				Or (cboEnd4.SelectedValue IsNot Nothing AndAlso cboEnd4.SelectedValue.ToString.Trim <> "") _
				Or (cboEnd5.SelectedValue IsNot Nothing AndAlso cboEnd5.SelectedValue.ToString.Trim <> "") Then
					tabEnd.Text = "End Message*"
				End If
			Catch ex As Exception
				'do not change the message
			End Try
			'Road 3.0.30.28 END

			'Warehouse processing
            If _USERSEC_PXENCM.WarehouseProcessing AndAlso _USERSEC_PXENCD.QCCAllowPOStoresLink AndAlso Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_UPDATE AndAlso Not _USERSEC_GUIPURCH.RemoteEntryUser Then
                ' The stores number is editable only in update mode, with warehouse processing and
                ' QCCAllowPOStoresLink on, for a user who is not a remote entry user, and when
                ' stores numbers are not auto-assigned. In every other case the text box is
                ' locked, disabled and skipped by Tab.
                If _USERSEC_PXENCM.AutoNumberStores Then
                    txtStores.Editable = False
                    txtStores.TabStop = False
                    txtStores.Enabled = False
                Else
                    txtStores.Editable = True
                    txtStores.TabStop = True
                    txtStores.Enabled = True
                End If
            Else
                txtStores.Editable = False
                txtStores.TabStop = False
                txtStores.Enabled = False
            End If

            ' Link stores is offered in review mode when the PO text box holds a real number and
            ' the stores text box is blank or "000000", meaning a PO exists but no stores document
            ' does yet. It also requires every item to have a stock number. These checks read the
            ' text boxes rather than CurrentReq.
            mnuLinkStores.Enabled = False

            tsbLinkStores.Enabled = False
            If __GlobalSecurityFlag <> "R" And (DIYRPOXDSecurity.CanUpdateReqErrorType = "W" OrElse DIYRPOXDSecurity.CanUpdateReqErrorType = "Y") Then
                    If _USERSEC_PXENCM.WarehouseProcessing AndAlso _USERSEC_PXENCD.QCCAllowPOStoresLink AndAlso Not _USERSEC_GUIPURCH.RemoteEntryUser Then
                        If Mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_REVIEW Then
                            If txtPONumber.Text.Trim <> "" AndAlso txtPONumber.Text <> "000000" Then
                                If txtStores.Text.Trim = "" OrElse txtStores.Text = "000000" Then
                                    If CurrentReq.ItemsAllHaveStockNumbers Then
                                        mnuLinkStores.Enabled = True
                                        tsbLinkStores.Enabled = True
                                    End If
                                End If
                            End If
                        End If
                    End If
            End If
        Catch excError As Exception
            'do nothing just continue
		End Try


	End Sub

End Class
