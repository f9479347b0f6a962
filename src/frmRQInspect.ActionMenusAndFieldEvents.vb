' Wires the requisition inspection form's menu items and toolbar buttons to its requisition
' actions, and handles edits to its header fields. Each menu item and its toolbar button share one
' handler. That handler does nothing while the form shows the wait cursor, may ask the user to
' confirm a security warning, and then calls one action routine of the form before restoring the
' default cursor. The field handlers set _IsDirty on changes, zero-pad entered numbers during
' validation, and expand "/x" shortcuts in the FOB and terms boxes from server-side program option
' records. Combo and text boxes for site and shipping location are kept in step, and several combo
' changes end in EnableDisableFields.
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmRQInspect
	Inherits System.Windows.Forms.Form

#Region "UserDefinedMenu"
	''' <summary>
	''' Each action handler below follows one pattern. The wait cursor doubles as a busy flag, so a
	''' click that arrives while an action is still running returns at once. When the permission
	''' check reports "W", the warning is shown and Cancel abandons the action. The Finally block
	''' restores the default cursor even after that early Exit Sub, and the empty Catch drops any
	''' exception from the action so the form stays usable.
	''' </summary>
	Private Sub mnuReturnToOrigin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReturnToOrigin.Click, tsbReturnToOrigin.Click
		If Me.Cursor = Cursors.WaitCursor Then Return
		Try
			' Only the "W" result prompts here; any other value lets the action go ahead without a
			' question at this point.
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			ReturnToOriginator()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub mnuHoldReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHoldReq.Click, tsbHoldReq.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			HoldForReview()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Copying is checked against the add permission rather than the update permission. The check
	''' runs before the Try, so a Cancel returns with the cursor never having been changed.
	''' </summary>
	Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click, tsbCopy.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		If DIYRPOXDSecurity.CanAddReqErrorType = "W" Then
			If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Add Warning") = MsgBoxResult.Cancel Then Exit Sub
		End If
		Try
			Me.Cursor = Cursors.WaitCursor
			MakeCopy()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Opens the status display modally for the current requisition, passing this form's name with
	''' CurrentReq, and keeps the dialog in _frmShow. No permission warning is asked, unlike the
	''' update actions.
	''' </summary>
	Private Sub tsbStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStatus.Click, tsbStatus.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			Me.Cursor = Cursors.WaitCursor
			_frmShow = New frmShow("frmRQInspect", CurrentReq)
			_frmShow.ShowDialog(Me)
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbDeleteReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteReq.Click, tsbDeleteReq.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			' The requisition is fetched again after the delete so the form shows what the delete
			' left behind. If DeleteRequisition throws, the refetch is skipped and the Catch drops
			' the error.
			DeleteRequisition()
			GetRequisition()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbHoldUnapprove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHoldUnapprove.Click, tsbHoldUnapprove.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			HoldUnapprovePO()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbBudgetAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBudgetAction.Click, tsbBudgetAction.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			BudgetActionUpdate()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbBoardActionUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBoardActionUpdate.Click, tsbBoardActionUpdate.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			BoardActionUpdate()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbCancelReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancelReq.Click, tsbCancelReq.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			CancelRequisition()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Like status, the BBP flag inspection runs without the permission warning.
	''' </summary>
	Private Sub tsbInspectBBP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInspectBBP.Click, tsbInspectBBP.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			Me.Cursor = Cursors.WaitCursor
			InspectBBPFlags()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' Assigning a PO number counts as a requisition update, so it goes through the same "W"
	''' warning as the other changes.
	''' </summary>
	Private Sub tsbAssignPOToReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssignPOToReq.Click, tsbAssignPOToReq.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			AssignPONumber()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbTransferBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTransferBack.Click, tsbTransferBack.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			TransferBackToRemote()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbSignOffToPurch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSignOffToPurch.Click, tsbSignOffToPurch.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			SignOffToPurchasing()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbResetPrintDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetPrintDate.Click, tsbResetPrintDate.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" Then
				If MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			ResetPrintDate()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

#End Region

#Region "ActionProcedure"
	''' <summary>
	''' Applies in add mode when requisition numbers are not assigned automatically. A non-blank
	''' entry is left-padded with zeros to six characters before ValidRQNumber sees it, for example
	''' "123" becomes "000123"; longer entries are unchanged. A failed check sets e.Cancel, which
	''' keeps focus in the box until the number is valid or blank. A blank entry is not checked
	''' here.
	''' </summary>
	Private Sub txtReqNum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtReqNum.Validating
		'Mode was changed from 0 to 2 to enable add mode validation without having to duplicate code.
		If Mode = DATA_FORM_MODE.ADD_MODE And Not _booRQAutoNumbered Then
			If Me.txtReqNum.Text.Trim <> "" Then
				Me.txtReqNum.Text = Me.txtReqNum.Text.PadLeft(6, "0"c)
				'determine if the entered requisition number is available
				If Not ValidRQNumber() Then
					MsgBox("The entered Requisition Number is not valid.", MsgBoxStyle.OkOnly, "Requisition Entry")
					e.Cancel = True
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Store numbers are only padded to six digits here, not validated. This happens only in add
	''' mode, and only when the user's settings do not number stores automatically.
	''' </summary>
	Private Sub txtStores1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtStores.Validating
		'Mode was changed from 0 to 2 to enable add mode validation without having to duplicate code.
		If Mode = DATA_FORM_MODE.ADD_MODE Then
			If Not _USERSEC_PXENCM.AutoNumberStores Then
				If Me.txtStores.Text.Trim <> "" Then Me.txtStores.Text = Me.txtStores.Text.PadLeft(6, "0"c)
			End If
		End If
	End Sub
	''' <summary>
	''' In add mode, padding and ValidPONumber run in two independent cases. The first is a user who
	''' is not a remote entry user, when PO numbers are not system generated. The second is whenever
	''' the PO override box is checked, whatever the user type or numbering. Either failure cancels
	''' validation so focus stays in the box.
	''' </summary>
	Private Sub txtPONumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPONumber.Validating
		'Mode was changed from 0 to 2 to enable add mode validation without having to duplicate code.
		If Mode = DATA_FORM_MODE.ADD_MODE Then
			'validate that a PO number is entered and fill in leading 0's
			If Not _USERSEC_GUIPURCH.RemoteEntryUser Then
				If Not _booPOAutoNumbered Then 'If PO numbers are not system generated, validate
					If Me.txtPONumber.Text.Trim <> "" Then
						'pad PO number with leading 0's
						Me.txtPONumber.Text = Me.txtPONumber.Text.PadLeft(6, "0"c)

						'determine if the entered PO number is valid
						If Not ValidPONumber() Then
							MsgBox("The entered PO Number is not valid.", MsgBoxStyle.OkOnly, "Requisition Entry")
							e.Cancel = True
						End If
					End If
				End If
			End If
			If chkPOOverride.Checked Then	'If override is checked, validate (204871).
				If Me.txtPONumber.Text.Trim <> "" Then
					'pad PO number with leading 0's
					Me.txtPONumber.Text = Me.txtPONumber.Text.PadLeft(6, "0"c)

					'determine if the entered PO number is valid
					If Not ValidPONumber() Then
						MsgBox("The entered PO Number is not valid.", MsgBoxStyle.OkOnly, "Requisition Entry")
						e.Cancel = True
					End If
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' The change handlers below only raise _IsDirty and never clear it. Changes made by code raise
	''' it too, such as the FOB and terms substitution or the site combo copying its value.
	''' </summary>
	Private Sub txtProg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProg.TextChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub

	Private Sub txtRoom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoom.TextChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub

	Private Sub txtMisc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMisc.TextChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub

	''' <summary>
	''' A slash followed by a non-blank character asks the server for the program option record
	''' named "PXFOB" plus that character, so "/A" looks up "PXFOBA". The district is UserDiNo in
	''' add mode and the loaded requisition's district otherwise. A found record's data replaces the
	''' whole box text, which raises this event again. That second pass repeats the lookup only if
	''' the new text also starts with a slash.
	''' </summary>
	Private Sub txtFOB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFOB.TextChanged
		'has data been changed on screen
		_IsDirty = True
		Try
			' Mid returns an empty string for an empty box, so the first keystrokes never throw
			' here.
			If Mid(Me.txtFOB.Text, 1, 1) = "/" Then
				If Mid(Me.txtFOB.Text, 2, 1).Trim <> "" Then
					Dim MyParms As GlobalServerCalls.GetProgOptionRecordParms
					If Mode = DATA_FORM_MODE.ADD_MODE Then
						MyParms = New GlobalServerCalls.GetProgOptionRecordParms(UserDiNo, "PXFOB" & Mid(Me.txtFOB.Text, 2, 1))
					Else
						MyParms = New GlobalServerCalls.GetProgOptionRecordParms(CurrentReq.District, "PXFOB" & Mid(Me.txtFOB.Text, 2, 1))
					End If
					' The form is disabled during the server call so no other input is taken. The
					' Catch re-enables it if the call throws.
					Me.Enabled = False
					Dim ProgRec As GlobalServerCalls.ProgramOptionRecord = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, MyParms)
					'ProgRec may be nothing: error handled in procedure call
					Me.Enabled = True
					' When no record comes back, the typed shortcut is left in the box.
					If IsNothing(ProgRec) Then
						MsgBox("The substitute text specified does not exist.", MsgBoxStyle.OkOnly, "Requisition Entry")
					Else
						Me.txtFOB.Text = ProgRec.Value.Data
					End If
				End If
			End If
		Catch ex As Exception
			Me.Enabled = True
		End Try
	End Sub

	''' <summary>
	''' Same substitution as the FOB box, keyed on "PXTRM" plus the character after the slash; for
	''' example "/N" looks up "PXTRMN".
	''' </summary>
	Private Sub txtTerms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTerms.TextChanged
		'has data been changed on screen
		_IsDirty = True
		Try
			If Mid(Me.txtTerms.Text, 1, 1) = "/" Then
				If Mid(Me.txtTerms.Text, 2, 1).Trim <> "" Then
					Dim MyParms As GlobalServerCalls.GetProgOptionRecordParms
					If Mode = DATA_FORM_MODE.ADD_MODE Then
						MyParms = New GlobalServerCalls.GetProgOptionRecordParms(UserDiNo, "PXTRM" & Mid(Me.txtTerms.Text, 2, 1))
					Else
						MyParms = New GlobalServerCalls.GetProgOptionRecordParms(CurrentReq.District, "PXTRM" & Mid(Me.txtTerms.Text, 2, 1))
					End If
					Me.Enabled = False
					Dim ProgRec As GlobalServerCalls.ProgramOptionRecord = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, MyParms)
					'ProgRec may be nothing: error handled in procedure call
					Me.Enabled = True
					If IsNothing(ProgRec) Then
						MsgBox("The substitute text specified does not exist.", MsgBoxStyle.OkOnly, "Requisition Entry")
					Else
						Me.txtTerms.Text = ProgRec.Value.Data
					End If
				End If
			End If
		Catch ex As Exception
			Me.Enabled = True
		End Try
	End Sub

	''' <summary>
	''' Moving to the items screen uses the busy-cursor guard but no permission warning.
	''' </summary>
	Private Sub mnuItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItems.Click, tsbItems.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			Me.Cursor = Cursors.WaitCursor
			GoToItemsScreen()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub txtPOType_TextChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPOType.TextChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub

	Private Sub txtTax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax.TextChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub
	Private Sub txtDiscount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscount.TextChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub
	Private Sub cboReleased_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReleased.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub

	''' <summary>
	''' Copies the selected key into txtSite, which in turn fires txtSite_TextChanged. With no
	''' selection, SelectedValue is Nothing and ToString throws; the empty Catch then leaves txtSite
	''' unchanged.
	''' </summary>
	Private Sub cboSite_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSite.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		Try
			txtSite.Text = cboSite.SelectedValue.ToString
		Catch ex As Exception
		End Try
	End Sub

	Private Sub txtSite_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSite.TextChanged
		'has data been changed on screen?
		_IsDirty = True
	End Sub

	''' <summary>
	''' A blank site passes validation and only pushes the blank to the combo. A non-blank site is
	''' padded to four digits ("12" becomes "0012") and must then pass each applicable check in
	''' order. The first failure shows a message, cancels validation and exits, so the combo is
	''' never synced to a rejected value.
	''' </summary>
	Private Sub txtSite_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSite.Validating
		If Me.txtSite.Text.Trim = "" Then
			Try
				cboSite.SelectedValue = txtSite.Text
			Catch ex As Exception
			End Try
		Else
			'Check for valid site.
			'validate that a site is entered and fill in leading 0's
			Me.txtSite.Text = Me.txtSite.Text.PadLeft(4, "0"c)
			'determine if the entered site is available 
			If _USERSEC_GUIPURCH.LogonSiteUser Then
				' Logon-site users may enter only their own site, compared after padding.
				If UserSite <> txtSite.Text Then
					MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Requisition Entry")
					e.Cancel = True
					Exit Sub
				End If
			End If
			' Remote entry users without a site table may enter only their own site, unless the
			' remote site override is set.
			If _USERSEC_GUIPURCH.RemoteEntryUser Then
				If Not _USERSEC_PXSITE.SiteTableFilled Then
					If Not _USERSEC_PXENCD.RemoteSiteOverride Then
						If UserSite <> txtSite.Text Then
							MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Requisition Entry")
							e.Cancel = True
							Exit Sub
						End If
					End If
				End If
			End If
			' With a site table, ValidSite decides, and the override again lets an unlisted site
			' through.
			If _USERSEC_GUIPURCH.RemoteEntryUser Then
				If _USERSEC_PXSITE.SiteTableFilled Then
					If Not _USERSEC_PXSITE.ValidSite(Me.txtSite.Text) Then
						'if they have override site then allow it. otherwise don't allow
						If Not _USERSEC_PXENCD.RemoteSiteOverride Then
							MsgBox("This site is invalid for you.", MsgBoxStyle.OkOnly, "Requisition Entry")
							e.Cancel = True
							Exit Sub
						End If
					End If
				End If
			End If
			' When a site is required, the padded text must match a key of _dtSite. Rows.Find
			' searches by primary key, so _dtSite needs one. This check applies even when the
			' override accepted the site above.
			If _USERSEC_GUIPURCH.RemoteEntryUser Then
				If _USERSEC_PXENCM.SiteRequired Then
					If _dtSite.Rows.Find(txtSite.Text) Is Nothing Then
						MsgBox("A valid site must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
						e.Cancel = True
						Exit Sub
					End If
				End If
			End If
			' Any exception from setting the combo's value is ignored, so validation still
			' succeeds.
			Try
				cboSite.SelectedValue = txtSite.Text
			Catch ex As Exception
			End Try
		End If
	End Sub


	Private Sub cboBuyer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBuyer.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub
	Private Sub txtBuyer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuyer.TextChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub

	Private Sub cboCommodity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCommodity.SelectedIndexChanged
		_IsDirty = True
	End Sub
	Private Sub cboRouting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRouting.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
	End Sub
	''' <summary>
	''' Each beginning combo change re-runs EnableDisableFields so the fields it controls follow the
	''' new selection.
	''' </summary>
	Private Sub cboBeg1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg1.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	Private Sub cboBeg2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg2.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	Private Sub cboBeg3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg3.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	Private Sub cboBeg4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg4.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	Private Sub cboBeg5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg5.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	''' <summary>
	''' The ending combos behave the same way as the beginning ones.
	''' </summary>
	Private Sub cboEnd1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd1.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	Private Sub cboEnd2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd2.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	Private Sub cboEnd3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd3.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	Private Sub cboEnd4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd4.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	Private Sub cboEnd5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd5.SelectedIndexChanged
		'has data been changed on screen
		_IsDirty = True
		EnableDisableFields()
	End Sub

	''' <summary>
	''' With a location chosen, its key fills both txtShipNum and txtShipping. The matching
	''' _dtShippingAddress row, found by primary key, supplies the browse text; with no matching
	''' row, txtBrowseShip keeps its old text. A blank combo text falls back to
	''' DisplayFirstShipAddress.
	''' </summary>
	Private Sub cboShipLoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboShipLoc.SelectedIndexChanged
		Dim dr As DataRow

		'has data been changed on screen
		_IsDirty = True

		Try
			If cboShipLoc.Text.Trim <> "" Then
				txtShipNum.Text = cboShipLoc.SelectedValue.ToString
				txtShipping.Text = cboShipLoc.SelectedValue.ToString
				dr = _dtShippingAddress.Rows.Find(txtShipNum.Text)
				If Not dr Is Nothing Then txtBrowseShip.Text = dr.Item("ShipText").ToString
			Else
				DisplayFirstShipAddress()
			End If
		Catch ex As Exception
		End Try

		' Placed after the Try, so field availability is refreshed even when filling the shipping
		' fields threw.
		EnableDisableFields()

	End Sub

#End Region
End Class
