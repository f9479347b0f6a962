' Shows, hides, locks and unlocks the change-header fields and toolbar buttons, then copies the
' edited header into CurrentCO and sends it to the server. EnableDisableFields sets control state
' from the server data type, the _USERSEC_* security flags, booRoutingEnabled and CurrentCO, and
' sets the browse buttons from where the on-screen ship, message and address numbers sit in the
' _browse* arrays. SaveData runs only when _IsDirty is set and ValidChangeData passes. It fills
' CurrentCO from the controls, using fixed defaults for combos that fail to read. It then needs
' ChangeHeaderSentToServer, ValidChangeHeaderData and ChangeHeaderDataUpdated to succeed in that
' order before it clears _IsDirty and closes the form.
Imports QSSNETBase
Imports QSSNETShared
Imports QSSNETControls
Imports QSSNETPOReqLookup

Partial Public Class frmChangeHeader
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets every control's state again on each call from the current screen values, so it gives
    ''' correct button states only after txtShipNum, txtBegID, txtEndID, txtAddNum and the combos
    ''' hold the values being shown.
    ''' </summary>
    Private Sub EnableDisableFields()

        ' Any exception caught here ends the method silently, and controls not yet reached keep
        ' their previous state.
        Try
            tsAddAddress.Visible = True
            tsShip.Visible = True
            tsBegMess.Visible = True
            tsEndMess.Visible = True

            ' Only the MPE server type hides the discount fields; every other value, blank
            ' included, shows them. Trim lets a space-padded "MPE" match.
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then
                lblDiscount.Visible = False
                lblPercent.Visible = False
                txtDiscount.Visible = False
            Else
                lblDiscount.Visible = True
                lblPercent.Visible = True
                txtDiscount.Visible = True
            End If

            ' Remote entry users never see the released flag. SaveData still reads cboReleased,
            ' and falls back to blank if it has no selection.
            If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
                cboReleased.Visible = False
                lblReleased.Visible = False
            Else
                cboReleased.Visible = True
                lblReleased.Visible = True
            End If

            tslDatePaid.Visible = True
            tslPrinted.Visible = True

            tslChangeOrder.Visible = True

            If booRoutingEnabled = True Then
                cboRouting.Visible = True
                lblRouting.Visible = True
            Else
                cboRouting.Visible = False
                lblRouting.Visible = False
            End If

            mnuSave.Enabled = True
            tsbSave.Enabled = True

            ' The per-control Editable settings that follow are applied after this group-wide
            ' call, so they are the settings left in place.
            SetGroupToReadOnly(Me.grpMain)
            txtPONumber.Editable = False
            txtPONumber.TabStop = False
            txtControl.TabStop = False
            txtControl.Editable = False
            ' The control number is opened for entry only on a QDBI server for a user allowed to
            ' enter it. PO number, routing and requisition number stay locked in every case.
            If _MySocketProxy.ServerDataType.Trim = "QDBI" AndAlso
               _USERSEC_GUIPURCH.ControlNumberCanBeEntered = True Then
                Me.txtControl.TabStop = True
                Me.txtControl.Editable = True
            End If
            cboRouting.Editable = False
            txtReqNum.Editable = False
            txtReqNum.TabStop = False

            dtpRemoteDate.Editable = True
            cboConfirm.Editable = True
            txtDescription.Editable = True

            ' Only "Y" selects the PO type combo; any other value uses the text box. The block at
            ' 114 shows whichever one is chosen here, and SaveData reads from the same one.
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

            ' SiteRequired only changes whether the site combo is editable and reachable by Tab.
            ' txtSite is made editable in both branches, and SaveData reads the site from the
            ' combo or the text box using this same flag.
            If _USERSEC_PXENCM.SiteRequired = True Then
                Me.cboSite.TabStop = True
                Me.cboSite.Editable = True
                txtSite.Editable = True
            Else
                Me.cboSite.TabStop = False
                Me.cboSite.Editable = False
                Me.txtSite.Editable = True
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

            If _EditPOType = "Y" Then
                txtPOType.Visible = False
                cboPOType.Visible = True
            Else
                txtPOType.Visible = True
                cboPOType.Visible = False
            End If

            ' BuyerCodeRequired shows either the buyer combo or the text box, never both. SaveData
            ' picks its buyer source by the same flag.
            If _USERSEC_PXENCM.BuyerCodeRequired = True Then
                cboBuyer.Visible = True
                txtBuyer.Visible = False
            Else
                cboBuyer.Visible = False
                txtBuyer.Visible = True
            End If

            tslAudit.Visible = True

            'This will take care of the navigation arrows
            If Not _browseShipLocation(0) Is Nothing Then
                ' Return is disabled when the ship number on screen already matches the selected
                ' ship location, since there is nothing to return to.
                If txtShipNum.Text = Convert.ToString(cboShipLoc.SelectedValue) Then
                    tsReturnShip.Enabled = False
                Else
                    tsReturnShip.Enabled = True
                End If


                Dim intIndex As Integer
                Dim intCount As Integer = 0
                Dim intLoc As Integer = 0

                tsFirstShip.Enabled = False
                ' First and Last are enabled only when the list has at least two entries and its
                ' first or last entry differs from the current number. With one entry, UBound is 0
                ' and all four arrows stay disabled.
                If UBound(_browseShipLocation) > 0 Then
                    If _browseShipLocation(0) <> txtShipNum.Text Then tsFirstShip.Enabled = True
                End If

                tsLastShip.Enabled = False
                If UBound(_browseShipLocation) > 0 Then
                    If _browseShipLocation(UBound(_browseShipLocation)) <> txtShipNum.Text Then tsLastShip.Enabled = True
                End If

                intCount = UBound(_browseShipLocation)
                intLoc = 0

                tsNextShip.Enabled = False
                tsPrevShip.Enabled = False

                ' A linear search finds the current number. If it is not found, intLoc stays 0, so
                ' Prev stays off and Next is on unless the list has one entry. Example: list
                ' "0001","0002","0003" with "0002" on screen gives intLoc 1 and intCount 2, so
                ' both are enabled; with "0003", intLoc equals intCount and Next is disabled.
                For intIndex = 0 To intCount
                    If _browseShipLocation(intIndex) = txtShipNum.Text Then
                        intLoc = intIndex
                        Exit For
                    End If
                Next

                If intLoc > 0 Then tsPrevShip.Enabled = True
                If intLoc <> intCount Then tsNextShip.Enabled = True

            Else
                'If it's nothing, disable everything
                tsReturnShip.Enabled = False
                tsFirstShip.Enabled = False
                tsLastShip.Enabled = False
                tsNextShip.Enabled = False
                tsPrevShip.Enabled = False
            End If


            'Begin Message Navigation Buttons
            If Not _browseMessages(0) Is Nothing Then

                ' The beginning message slots 1 to 5 can be used only when the message list has a
                ' first entry. Prev, Next, First and Last use the same rules as the ship arrows,
                ' matched against txtBegID.
                tsBeg1.Enabled = True
                tsBeg2.Enabled = True
                tsBeg3.Enabled = True
                tsBeg4.Enabled = True
                tsBeg5.Enabled = True

                Dim intIndex As Integer
                Dim intCount As Integer = 0
                Dim intLoc As Integer = 0

                tsFirstBeg.Enabled = False
                If UBound(_browseMessages) > 0 Then
                    If _browseMessages(0) <> txtBegID.Text Then tsFirstBeg.Enabled = True
                End If

                tsLastBeg.Enabled = False
                If UBound(_browseMessages) > 0 Then
                    If _browseMessages(UBound(_browseMessages)) <> txtBegID.Text Then tsLastBeg.Enabled = True
                End If

                intCount = UBound(_browseMessages)
                intLoc = 0

                tsNextBeg.Enabled = False
                tsPrevBeg.Enabled = False

                For intIndex = 0 To intCount
                    If _browseMessages(intIndex) = txtBegID.Text Then
                        intLoc = intIndex
                        Exit For
                    End If
                Next

                If intLoc > 0 Then tsPrevBeg.Enabled = True
                If intLoc <> intCount Then tsNextBeg.Enabled = True

            Else
                'If it's nothing, disable everything
                tsFirstBeg.Enabled = False
                tsPrevBeg.Enabled = False
                tsNextBeg.Enabled = False
                tsLastBeg.Enabled = False
                tsBeg1.Enabled = False
                tsBeg2.Enabled = False
                tsBeg3.Enabled = False
                tsBeg4.Enabled = False
                tsBeg5.Enabled = False
            End If

            'End Message Navigation Buttons
            If Not _browseMessages(0) Is Nothing Then

                ' The ending message arrows browse the same _browseMessages list as the beginning
                ' ones, matched against txtEndID instead, so both message tabs depend on that one
                ' list.
                tsEnd1.Enabled = True
                tsEnd2.Enabled = True
                tsEnd3.Enabled = True
                tsEnd4.Enabled = True
                tsEnd5.Enabled = True

                Dim intIndex As Integer
                Dim intCount As Integer = 0
                Dim intLoc As Integer = 0

                tsFirstEnd.Enabled = False
                If UBound(_browseMessages) > 0 Then
                    If _browseMessages(0) <> txtEndID.Text Then tsFirstEnd.Enabled = True
                End If

                tsLastEnd.Enabled = False
                If UBound(_browseMessages) > 0 Then
                    If _browseMessages(UBound(_browseMessages)) <> txtEndID.Text Then tsLastEnd.Enabled = True
                End If

                intCount = UBound(_browseMessages)
                intLoc = 0

                tsNextEnd.Enabled = False
                tsPrevEnd.Enabled = False

                For intIndex = 0 To intCount
                    If _browseMessages(intIndex) = txtEndID.Text Then
                        intLoc = intIndex
                        Exit For
                    End If
                Next

                If intLoc > 0 Then tsPrevEnd.Enabled = True
                If intLoc <> intCount Then tsNextEnd.Enabled = True

            Else
                'If it's nothing, disable everything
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

            ' The cancelled label follows CurrentCO each time, so it hides again when the request
            ' is not cancelled.
            If CurrentCO.IsCancelledReq = True Then
                tslCancelled.Visible = True
            Else
                tslCancelled.Visible = False
            End If

            'Populate common fields
            tabBegin.Text = "Beg Message"
            ' Both captions are reset to plain text before the checks, so the asterisk goes away
            ' once every code in a tab has been cleared.
            tabEnd.Text = "End Message"
            Try

                ' Or evaluates every operand; a combo with no selected value reads as blank. An
                ' asterisk is added when at least one message code is non-blank.
                If Convert.ToString(cboBeg1.SelectedValue).Trim <> "" Or Convert.ToString(cboBeg2.SelectedValue).Trim <> "" _
                        Or Convert.ToString(cboBeg3.SelectedValue).Trim <> "" Or Convert.ToString(cboBeg4.SelectedValue).Trim <> "" _
                        Or Convert.ToString(cboBeg5.SelectedValue).Trim <> "" Then
                    Me.tabBegin.Text = "Beg Message*"
                End If
            Catch ex As Exception
            End Try
            ' If reading the end combos throws, the caption stays plain, and the end message
            ' checks are skipped without affecting the rest of the method.
            Try

                If Convert.ToString(cboEnd1.SelectedValue).Trim <> "" Or Convert.ToString(cboEnd2.SelectedValue).Trim <> "" _
                        Or Convert.ToString(cboEnd3.SelectedValue).Trim <> "" Or Convert.ToString(cboEnd4.SelectedValue).Trim <> "" _
                        Or Convert.ToString(cboEnd5.SelectedValue).Trim <> "" Then
                    Me.tabEnd.Text = "End Message*"
                End If
            Catch ex As Exception
            End Try

            'Auto Add Address
            txtVendor.Editable = False
            ' Vendor, lookup, address combo and all address browse controls start locked. The two
            ' permission blocks below may unlock them, and any recorded payment keeps both blocks
            ' from running.
            btnVendorLookup.Enabled = False

            mnuReturnAddr.Enabled = False
            tsReturnAdd.Enabled = False

            tsFirstAdd.Enabled = False
            tsLastAdd.Enabled = False
            tsNextAdd.Enabled = False
            tsPrevAdd.Enabled = False
            cboAddressNum.Editable = False

            ' Changing the address alone lets the user pick another address number, but the vendor
            ' itself stays locked.
            If _USERSEC_POCO.ChangeVendorAddress = True AndAlso CurrentCO.PaymentsMade = 0 Then
                txtVendor.Editable = False
                btnVendorLookup.Enabled = False

                cboAddressNum.Editable = True

                ' Without extra addresses, every address browse control stays off. Otherwise the
                ' arrows use the same first, last and position rules as the ship arrows, matched
                ' against txtAddNum in _browseAddtlAddresses.
                If VendorHasAddtlAddresses() = True Then
                    ' The combo text must begin with the two-character address number.
                    ' Shorter text is compared as it is.
                    If txtAddNum.Text = Microsoft.VisualBasic.Left(cboAddressNum.Text, 2) Then
                        tsReturnAdd.Enabled = False
                        mnuReturnAddr.Enabled = False
                    Else
                        tsReturnAdd.Enabled = True
                        mnuReturnAddr.Enabled = True
                    End If

                    Dim intIndex As Integer
                    Dim intCount As Integer = 0
                    Dim intLoc As Integer = 0

                    tsFirstAdd.Enabled = False
                    If UBound(_browseAddtlAddresses) > 0 Then
                        If _browseAddtlAddresses(0) <> txtAddNum.Text Then tsFirstAdd.Enabled = True
                    End If

                    tsLastAdd.Enabled = False
                    If UBound(_browseAddtlAddresses) > 0 Then
                        If _browseAddtlAddresses(UBound(_browseAddtlAddresses)) <> txtAddNum.Text Then tsLastAdd.Enabled = True
                    End If

                    intCount = UBound(_browseAddtlAddresses)
                    intLoc = 0

                    tsNextAdd.Enabled = False
                    tsPrevAdd.Enabled = False

                    For intIndex = 0 To intCount
                        If _browseAddtlAddresses(intIndex) = txtAddNum.Text Then
                            intLoc = intIndex
                            Exit For
                        End If
                    Next

                    If intLoc > 0 Then tsPrevAdd.Enabled = True
                    If intLoc <> intCount Then tsNextAdd.Enabled = True
                Else
                    mnuReturnAddr.Enabled = False
                    tsReturnAdd.Enabled = False

                    tsFirstAdd.Enabled = False
                    tsLastAdd.Enabled = False
                    tsNextAdd.Enabled = False
                    tsPrevAdd.Enabled = False
                End If

            End If

            'Auto Select Vendor
            If _USERSEC_POCO.CanChangeVendor = True AndAlso CurrentCO.PaymentsMade = 0 Then
                ' This block runs after the address block and sets the same controls, plus the
                ' vendor field and lookup. When both permissions hold, the result matches this
                ' block alone.
                txtVendor.Editable = True
                btnVendorLookup.Enabled = True

                cboAddressNum.Editable = True

                If VendorHasAddtlAddresses() = True Then

                    If txtAddNum.Text = Microsoft.VisualBasic.Left(cboAddressNum.Text, 2) Then
                        tsReturnAdd.Enabled = False
                        mnuReturnAddr.Enabled = False
                    Else
                        tsReturnAdd.Enabled = True
                        mnuReturnAddr.Enabled = True
                    End If
                    Dim intIndex As Integer
                    Dim intCount As Integer = 0
                    Dim intLoc As Integer = 0

                    tsFirstAdd.Enabled = False
                    If UBound(_browseAddtlAddresses) > 0 Then
                        If _browseAddtlAddresses(0) <> txtAddNum.Text Then tsFirstAdd.Enabled = True
                    End If

                    tsLastAdd.Enabled = False
                    If UBound(_browseAddtlAddresses) > 0 Then
                        If _browseAddtlAddresses(UBound(_browseAddtlAddresses)) <> txtAddNum.Text Then tsLastAdd.Enabled = True
                    End If

                    intCount = UBound(_browseAddtlAddresses)
                    intLoc = 0

                    tsNextAdd.Enabled = False
                    tsPrevAdd.Enabled = False

                    For intIndex = 0 To intCount
                        If _browseAddtlAddresses(intIndex) = txtAddNum.Text Then
                            intLoc = intIndex
                            Exit For
                        End If
                    Next

                    If intLoc > 0 Then tsPrevAdd.Enabled = True
                    If intLoc <> intCount Then tsNextAdd.Enabled = True
                Else
                    mnuReturnAddr.Enabled = False
                    tsReturnAdd.Enabled = False

                    tsFirstAdd.Enabled = False
                    tsLastAdd.Enabled = False
                    tsNextAdd.Enabled = False
                    tsPrevAdd.Enabled = False
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the screen into CurrentCO and tries to save. On success the form closes; each failure
    ''' shows a status and the form stays open.
    ''' </summary>
    Private Sub SaveData(ByVal booSaveAndReturn As Boolean)

        ' Without changes, no validation or server call is made.
        If _IsDirty = False Then
            DisplayStatus("No changes have been made, save ignored.")
            Exit Sub
        End If
        ' Tax and discount are on CurrentCO when ValidChangeData runs, and are set again from the
        ' same controls inside the With block.
        CurrentCO.Tax = txtTax.FormattedValue
        CurrentCO.Discount = txtDiscount.FormattedValue

        ' If validation fails, nothing below runs and this method shows no status of its own.
        If ValidChangeData() = True Then
            With CurrentCO
                .Control = txtControl.Text
                .RemoteDate = dtpRemoteDate.DateOnScreen
                Try
                    ' With no selection, SelectedValue is Nothing and ToString throws, so the
                    ' Catch supplies a default. The defaults are "00" here, two spaces for PO
                    ' type, "0000" for ship location and site, and blank for released flag, buyer
                    ' and commodity.
                    .ConfirmingMessage = cboConfirm.SelectedValue.ToString
                Catch ex As Exception
                    .ConfirmingMessage = "00"
                End Try

                .BoardDescription = txtDescription.Text
                .Vendor = txtVendor.Text
                ' The same two-character prefix is read here. Combo text shorter than two
                ' characters ends the save with a failure status.
                Try
                    ' Values already copied above stay on CurrentCO when this exit is taken.
                    .VendorAddrNumber = cboAddressNum.Text.Substring(0, 2)
                Catch ex As Exception
                    DisplayStatus("Update failed.")
                    Exit Sub
                End Try
                Try
                    If _EditPOType = "Y" Then
                        .POType = cboPOType.SelectedValue.ToString
                    Else
                        ' PadRight makes a short PO type two characters wide, so "A" becomes "A "
                        ' and longer text is kept as typed.
                        .POType = txtPOType.Text.ToString.PadRight(2, " "c)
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
                    If _USERSEC_PXENCM.SiteRequired = True Then
                        .Site = cboSite.SelectedValue.ToString
                    Else
                        .Site = txtSite.Text
                    End If
                Catch ex As Exception
                    .Site = "0000"
                End Try
                Try
                    If _USERSEC_PXENCM.BuyerCodeRequired = True Then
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
                ' Routing is copied only when it is enabled. If the combo cannot be read,
                ' RoutingGroup keeps the value CurrentCO already held.
                If booRoutingEnabled = True Then
                    Try
                        .RoutingGroup = cboRouting.SelectedValue.ToString
                    Catch ex As Exception
                    End Try
                End If
                ' A message combo with no selected value gives a blank message code.
                .BegMessage1 = Convert.ToString(cboBeg1.SelectedValue)
                .BegMessage2 = Convert.ToString(cboBeg2.SelectedValue)
                .BegMessage3 = Convert.ToString(cboBeg3.SelectedValue)
                .BegMessage4 = Convert.ToString(cboBeg4.SelectedValue)
                .BegMessage5 = Convert.ToString(cboBeg5.SelectedValue)
                .EndMessage1 = Convert.ToString(cboEnd1.SelectedValue)
                .EndMessage2 = Convert.ToString(cboEnd2.SelectedValue)
                .EndMessage3 = Convert.ToString(cboEnd3.SelectedValue)
                .EndMessage4 = Convert.ToString(cboEnd4.SelectedValue)
                .EndMessage5 = Convert.ToString(cboEnd5.SelectedValue)

                ' Set before the server calls and left set whatever they return, so it is true
                ' after any save that gets this far.
                booUpdateOnReturn = True
                ' The three steps run in order, and each one runs only if the one before it
                ' succeeds. Every failure shows the same "Update failed." status, and only full
                ' success clears _IsDirty and closes the form.
                If .ChangeHeaderSentToServer() = True Then
                    If .ValidChangeHeaderData() Then
                        If .ChangeHeaderDataUpdated() = True Then
                            DisplayStatus("Update successful.")
                            ' Cleared before Close, so the form closes with no pending changes
                            ' flagged.
                            _IsDirty = False
                            Me.Close()
                        Else
                            DisplayStatus("Update failed.")
                        End If
                    Else
                        DisplayStatus("Update failed.")
                    End If
                Else
                    DisplayStatus("Update failed.")
                End If
            End With
        End If

    End Sub

End Class
