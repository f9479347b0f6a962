' SaveDraft copies the form's controls into CurrentReq and saves it as a draft, either updating an
' existing requisition in NewRecordMode or adding a new one in AddRecordMode. Tax and discount go
' onto CurrentReq first and account percentages are recomputed before either path validates. Most
' combo reads sit in Try blocks, because an unselected combo has a Nothing SelectedValue whose
' ToString throws; the catch then stores a fixed fallback such as "00", "0000" or an empty string.
' The add path also chooses requisition and PO numbering, and reports the numbers it assigned.
Option Strict Off
Option Explicit On
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Partial Public Class frmRQInspect
	Inherits System.Windows.Forms.Form

#Region "Data Form Methods"
	Private Sub SaveDraft()

		' These two values are set before AutoComputeAccountPercentages runs, and both branches
		' assign them again from the same text boxes.
		CurrentReq.Tax = txtTax.FormattedValue
		CurrentReq.Discount = txtDiscount.FormattedValue

		AutoComputeAccountPercentages()

		''We pass in true to suppress the check for the required network group.
		If Mode = DATA_FORM_MODE.NewRecordMode Then
			' A failed validation exits before any field is copied or saved.
			If Not ValidInputAccountData(True) Then Exit Sub
			With CurrentReq
				.Control = txtControl.Text
				.RemoteDate = dtpRemoteDate.DateOnScreen

				Try
					' With no confirm selection, SelectedValue is Nothing, ToString throws, and
					' the catch stores "00".
					.ConfirmingMessage = cboConfirm.SelectedValue.ToString

				Catch ex As Exception
					.ConfirmingMessage = "00"
				End Try

				.BoardDescription = txtDescription.Text

				.Vendor = txtVendor.Text
				' Address combo text shorter than two characters is padded with spaces first.
				' For example, "03xyz" gives "03".
				.VendorAddrNumber = cboAddressNum.Text.PadRight(2, " "c).Substring(0, 2)

				Try
					' When _EditPOType is "Y" the type comes from the combo. Otherwise the text is
					' padded to at least two characters, so "A" becomes "A ", but longer text is
					' not cut.
					If _EditPOType = "Y" Then
						.POType = cboPOType.SelectedValue.ToString
					Else
						.POType = (txtPOType.Text.ToString.PadRight(2, " "c))
					End If
				Catch ex As Exception
					.POType = "  "
				End Try

				Try
					.ShippingAddress = cboShipLoc.SelectedValue.ToString
				Catch ex As Exception
					.ShippingAddress = "0000"
				End Try

				.SubmittedBy = txtSubmittedBy.Text

				.DeliveryDate = dtpDelDate.DateOnScreen
				.Tax = txtTax.FormattedValue
				.Discount = txtDiscount.FormattedValue

				Try
					.ReleasedFlag = cboReleased.SelectedValue.ToString
				Catch ex As Exception
					.ReleasedFlag = ""
				End Try

				Try
					' Site comes from the combo only when the security settings require it, and
					' otherwise from free text; a missing combo selection gives "0000".
					If _USERSEC_PXENCM.SiteRequired Then
						.Site = cboSite.SelectedValue.ToString
					Else
						.Site = txtSite.Text
					End If
				Catch ex As Exception
					.Site = "0000"
				End Try

				Try
					If _USERSEC_PXENCM.BuyerCodeRequired Then
						.Buyer = cboBuyer.SelectedValue.ToString
					Else
						.Buyer = txtBuyer.Text
					End If
				Catch ex As Exception
					.Buyer = ""
				End Try

				.MiscDate = dtpMiscDate.DateOnScreen
				.Terms = txtTerms.Text
				.FOB = txtFOB.Text
				.MiscText = txtMisc.Text
				.MiscRoom = txtRoom.Text
				.MiscProgram = txtProg.Text
				Try
					.Commodity = cboCommodity.SelectedValue.ToString
				Catch ex As Exception
					.Commodity = ""
				End Try
				' On failure the routing group is not assigned, so CurrentReq keeps whatever value
				' it already had.
				If booRoutingEnabled Then
					Try
						.RoutingGroup = cboRouting.SelectedValue.ToString

					Catch ex As Exception

					End Try
				End If

				' These ten message reads have no Try, so an unselected combo throws out of
				' SaveDraft after the earlier fields are set and before UpdateRequisition runs.
				.BegMessage1 = cboBeg1.SelectedValue.ToString
				.BegMessage2 = cboBeg2.SelectedValue.ToString
				.BegMessage3 = cboBeg3.SelectedValue.ToString
				.BegMessage4 = cboBeg4.SelectedValue.ToString
				.BegMessage5 = cboBeg5.SelectedValue.ToString
				.EndMessage1 = cboEnd1.SelectedValue.ToString
				.EndMessage2 = cboEnd2.SelectedValue.ToString
				.EndMessage3 = cboEnd3.SelectedValue.ToString
				.EndMessage4 = cboEnd4.SelectedValue.ToString
				.EndMessage5 = cboEnd5.SelectedValue.ToString

				' GetRequisition runs only on success. _IsDirty is not changed on this path.
				.UpdateRequisition(True)
				If .UpdateSuccessful Then
					GetRequisition()
					DisplayStatus("Update draft successful.")
				Else
					DisplayStatus("Update draft failed.")
				End If

			End With

		End If


		' The add path checks ValidDraftData first, then the same account validation as the update
		' path.
		If Mode = DATA_FORM_MODE.AddRecordMode Then
			If ValidDraftData() Then
				If ValidInputAccountData(True) Then
					With CurrentReq
						' A checked override always turns off PO autonumbering for this add,
						' whatever _booPOAutoNumbered says.
						If chkPOOverride.Checked = True Then
							.AddAutoNumberedPO = False
						Else
							.AddAutoNumberedPO = _booPOAutoNumbered
						End If
						.AddAutoNumberedReq = _booRQAutoNumbered

						'If we are autonumbering
						If _booRQAutoNumbered = False Then
							.ReqNumber = txtReqNum.Text
						Else
							' "000000" is the number sent when the requisition is autonumbered;
							' the assigned number is read back later from AddedRQNumber.
							.ReqNumber = "000000"
						End If

						'If we are using remote entry, then we set the PO number to be autonumbered.
						'If we are autonumbering, we also set it up for autonumbering
						'So what is left is whether to set it to the entered PO number or to the autonumbered
						'POnumber.
						'If we are using remote entry the language overrides anything else.
						If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
							.PONumber = "000000"
						Else
							'We use the defaults for picking up on the PO number
							If _booPOAutoNumbered = True Then
								' Trace: autonumbered with override unchecked gives "000000", and
								' with override checked gives txtPONumber. When not autonumbered,
								' txtPONumber is used whether or not the box is checked.
								If chkPOOverride.Checked = True Then
									'they are overriding the auto number
									.PONumber = txtPONumber.Text
								Else
									.PONumber = "000000"
								End If
							Else
								.PONumber = txtPONumber.Text
							End If
						End If

						.Control = txtControl.Text
						.RemoteDate = dtpRemoteDate.DateOnScreen

						Try
							.ConfirmingMessage = cboConfirm.SelectedValue.ToString
						Catch ex As Exception
							.ConfirmingMessage = "00"
						End Try

						.BoardDescription = txtDescription.Text

						.Vendor = txtVendor.Text
						.VendorAddrNumber = cboAddressNum.Text.PadRight(2, " "c).Substring(0, 2)

						Try
							If _EditPOType = "Y" Then
								.POType = cboPOType.SelectedValue.ToString
							Else

								.POType = (txtPOType.Text.ToString.PadRight(2, " "c))

							End If
						Catch ex As Exception
							.POType = "  "
						End Try

						Try
							.ShippingAddress = cboShipLoc.SelectedValue.ToString
						Catch ex As Exception
							.ShippingAddress = "0000"
						End Try

						.SubmittedBy = txtSubmittedBy.Text

						.DeliveryDate = dtpDelDate.DateOnScreen
						.Tax = txtTax.FormattedValue
						.Discount = txtDiscount.FormattedValue
						' Remote entry users always get an empty released flag, while the update
						' path reads the combo for everyone.
						If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
							.ReleasedFlag = ""
						Else
							Try
								.ReleasedFlag = cboReleased.SelectedValue.ToString
							Catch ex As Exception
								.ReleasedFlag = ""
							End Try
						End If

						Try
							If _USERSEC_PXENCM.SiteRequired Then
								.Site = cboSite.SelectedValue.ToString
							Else
								.Site = txtSite.Text
							End If
						Catch ex As Exception
							.Site = "0000"
						End Try

						Try
							If _USERSEC_PXENCM.BuyerCodeRequired Then
								.Buyer = cboBuyer.SelectedValue.ToString
							Else
								.Buyer = txtBuyer.Text
							End If
						Catch ex As Exception
							.Buyer = ""
						End Try

						.MiscDate = dtpMiscDate.DateOnScreen
						.Terms = txtTerms.Text
						.FOB = txtFOB.Text
						.MiscText = txtMisc.Text
						.MiscRoom = txtRoom.Text
						.MiscProgram = txtProg.Text
						Try
							.Commodity = cboCommodity.SelectedValue.ToString
						Catch ex As Exception
							.Commodity = ""
						End Try

						If booRoutingEnabled Then
							Try
								.RoutingGroup = cboRouting.SelectedValue.ToString

							Catch ex As Exception

							End Try
						End If

						.BegMessage1 = cboBeg1.SelectedValue.ToString
						.BegMessage2 = cboBeg2.SelectedValue.ToString
						.BegMessage3 = cboBeg3.SelectedValue.ToString
						.BegMessage4 = cboBeg4.SelectedValue.ToString
						.BegMessage5 = cboBeg5.SelectedValue.ToString
						.EndMessage1 = cboEnd1.SelectedValue.ToString
						.EndMessage2 = cboEnd2.SelectedValue.ToString
						.EndMessage3 = cboEnd3.SelectedValue.ToString
						.EndMessage4 = cboEnd4.SelectedValue.ToString
						.EndMessage5 = cboEnd5.SelectedValue.ToString

						.AddRequisition(True)

						' Only a successful add clears _IsDirty. Remote entry users see only the
						' requisition number. When LogonSitePOInvisible is set the PO number is
						' masked, and otherwise AddedPONumber is shown.
						If .AddSuccessful Then
							DisplayStatus("Add successful.")
							_IsDirty = False
							If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
								MsgBox("Requisition Number " & .AddedRQNumber & " has been added as a draft.", 0 + MsgBoxStyle.OkOnly, "Requisition Entry")
							Else
								If _USERSEC_GUIPURCH.LogonSitePOInvisible = True Then
									MsgBox("Requisition Number " & .AddedRQNumber & " and PO Number ****** have been added as a draft.", 0 + MsgBoxStyle.OkOnly, "Requisition Entry")
								Else
									MsgBox("Requisition Number " & .AddedRQNumber & " and PO Number " & .AddedPONumber & " have been added as a draft.", 0 + MsgBoxStyle.OkOnly, "Requisition Entry")
								End If
							End If

						Else
							' After a failed add, _IsDirty keeps its value and no message box is
							' shown.
							DisplayStatus("Add draft failed.")
						End If

					End With
				End If
			End If
		End If
	End Sub
#End Region

End Class
