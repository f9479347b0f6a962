' Saves the requisition form by copying its controls onto CurrentReq and then calling either
' UpdateRequisition (change mode) or AddRequisition (add mode), after validation and
' account-balance checks. Before any validation, SaveData calls AutoComputeAccountPercentages,
' which fills blank account percentages in grdMain so the account rows add up to 100. Combo-box
' reads are each wrapped in their own Try, so a missing selection falls back to a default or keeps
' the requisition's earlier value instead of stopping the save. On success the form either closes,
' reloads the saved requisition, or resets for a new entry, depending on booSaveAndReturn and the
' mode.
Option Strict On
Option Explicit On

Imports TELTANORSystem.ConstantsAndStructures

Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

#Region "Form Load, Save, Add and New"

    Private Sub SaveData(ByVal booSaveAndReturn As Boolean)

        ' Tax and Discount are written before validation and before the mode check, so CurrentReq
        ' carries the on-screen values even if a later check exits early.
        CurrentReq.Tax = txtTax.FormattedValue
        CurrentReq.Discount = txtDiscount.FormattedValue
        ' This runs before ValidInputAccountData and CheckAccountBalancesOK so those checks see
        ' the filled-in percentages rather than zeros. Its String result is not used.
        AutoComputeAccountPercentages()

        If Mode = TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then

            ' OrElse stops at the first failed check, so later checks, including the balance
            ' check, run only when the earlier ones pass. Any failure leaves the sub with nothing
            ' saved.
            If ValidChangeData() = False OrElse ValidInputAccountData(False) = False _
                    OrElse CurrentReq.CheckAccountBalancesOK(_booOverrideMode) = False _
                        OrElse CurrentReq.ItemsReadyForUpdate() = False Then Exit Sub

            With CurrentReq

                .Control = txtControl.Text
                .RemoteDate = dtpRemoteDate.DateOnScreen
                Try
                    ' When nothing is selected, SelectedValue is Nothing and ToString throws. The
                    ' Catch then stores a fixed default, which is the pattern used by every
                    ' guarded combo read below.
                    .ConfirmingMessage = cboConfirm.SelectedValue.ToString
                Catch ex As Exception
                    .ConfirmingMessage = "00"
                End Try
                .BoardDescription = txtDescription.Text
                .Vendor = txtVendor.Text
                ' Only the first two characters of the address text are stored; a shorter text is
                ' padded with spaces first.
                .VendorAddrNumber = cboAddressNum.Text.PadRight(2, " "c).Substring(0, 2)

                Try
                    ' The PO type comes from the combo only when _EditPOType is "Y". Otherwise the
                    ' read-only text is padded to two characters, for example "A" becomes "A ".
                    If _EditPOType = "Y" Then
                        .POType = cboPOType.SelectedValue.ToString
                    Else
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
                    ' The source of the site depends on the SiteRequired setting. Either path
                    ' falls back to "0000" if the read throws.
                    If _USERSEC_PXENCM.SiteRequired Then
                        .Site = cboSite.SelectedValue.ToString
                    Else
                        .Site = txtSite.Text
                    End If
                Catch ex As Exception
                    .Site = "0000"
                End Try

                Try
                    If _USERSEC_PXENCM.BuyerCodeRequired Then .Buyer = cboBuyer.SelectedValue.ToString Else .Buyer = txtBuyer.Text
                Catch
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

                ' The routing group is read only when routing is enabled. A failed read keeps
                ' whatever RoutingGroup CurrentReq already held.
                If booRoutingEnabled Then
                    Try
                        .RoutingGroup = cboRouting.SelectedValue.ToString
                    Catch ex As Exception

                    End Try
                End If

                Try
                    ' For the ten message combos, an empty Catch leaves the existing message value
                    ' unchanged when nothing is selected, unlike the fields above, which get a
                    ' default.
                    .BegMessage1 = cboBeg1.SelectedValue.ToString
                Catch ex As Exception

                End Try

                Try
                    .BegMessage2 = cboBeg2.SelectedValue.ToString
                Catch ex As Exception

                End Try

                Try
                    .BegMessage3 = cboBeg3.SelectedValue.ToString
                Catch ex As Exception

                End Try

                Try
                    .BegMessage4 = cboBeg4.SelectedValue.ToString
                Catch ex As Exception

                End Try

                Try
                    .BegMessage5 = cboBeg5.SelectedValue.ToString
                Catch ex As Exception

                End Try

                Try
                    .EndMessage1 = cboEnd1.SelectedValue.ToString
                Catch ex As Exception

                End Try

                Try
                    .EndMessage2 = cboEnd2.SelectedValue.ToString
                Catch ex As Exception

                End Try

                Try
                    .EndMessage3 = cboEnd3.SelectedValue.ToString
                Catch ex As Exception

                End Try

                Try
                    .EndMessage4 = cboEnd4.SelectedValue.ToString
                Catch ex As Exception

                End Try

                Try
                    .EndMessage5 = cboEnd5.SelectedValue.ToString
                Catch ex As Exception

                End Try

                ' The warehouse is sent only when warehouse processing and the stores link are
                ' both on and the user is not a remote-entry user. The IsNot Nothing test avoids
                ' the exception a blank selection would cause.
                If _USERSEC_PXENCM.WarehouseProcessing = True AndAlso _USERSEC_PXENCD.QCCAllowPOStoresLink _
                    AndAlso _USERSEC_GUIPURCH.RemoteEntryUser = False Then
                    If cboWarehouse.SelectedValue IsNot Nothing Then .Warehouse(False) = cboWarehouse.SelectedValue.ToString
                End If

                ' The outcome is read from UpdateSuccessful after the call, not from a return
                ' value.
                .UpdateRequisition(False)
                If .UpdateSuccessful = True Then
                    ClearOverride()
                    If booSaveAndReturn Then
                        DisplayStatus("Update successful.")
                        ' _IsDirty is cleared before Close so the form treats the data as saved
                        ' while it shuts.
                        _IsDirty = False
                        Me.Close()
                    Else
                        ' Reloading after a save without return refreshes the screen with the
                        ' stored requisition. The status is shown after the reload.
                        GetRequisition()
                        DisplayStatus("Update successful.")
                    End If
                Else
                    DisplayStatus("Update failed.")
                End If
            End With

        End If

        ' Add mode runs only when both validators pass. Unlike change mode, a failure here just
        ' skips the block, and the sub ends.
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE AndAlso ValidAddData() = True _
            AndAlso ValidInputAccountData(False) = True Then
            ' The account-balance check is skipped entirely while a debugger is attached.
            If System.Diagnostics.Debugger.IsAttached = False AndAlso CurrentReq.CheckAccountBalancesOK(_booOverrideMode) = False Then Exit Sub
            ' If the items are not ready, nothing is added and no status is shown.
            If CurrentReq.ItemsReadyForUpdate() = True Then
                With CurrentReq
                    ' A checked PO override turns off PO auto-numbering, so the typed PO number is
                    ' used as is.
                    If chkPOOverride.Checked = True Then
                        .AddAutoNumberedPO = False
                    Else
                        .AddAutoNumberedPO = _booPOAutoNumbered
                    End If

                    .AddAutoNumberedReq = _booRQAutoNumbered

                    If _booRQAutoNumbered = False Then
                        .ReqNumber = txtReqNum.Text
                    Else
                        ' "000000" is sent as the requisition number whenever the requisition is
                        ' auto-numbered, so the number actually assigned comes back in
                        ' AddedRQNumber.
                        .ReqNumber = "000000"
                    End If

                    ' PO number cases are: remote user gives "000000"; auto-numbered without
                    ' override gives "000000"; auto-numbered with override, or not auto-numbered,
                    ' gives the typed text.
                    If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
                        .PONumber = "000000"
                    Else
                        If _booPOAutoNumbered = True Then
                            If chkPOOverride.Checked = True Then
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
                    ' Remote-entry users always add with a blank released flag, whatever the combo
                    ' shows.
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
                        If _USERSEC_PXENCM.BuyerCodeRequired Then .Buyer = cboBuyer.SelectedValue.ToString Else .Buyer = txtBuyer.Text
                    Catch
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

                    Try
                        .BegMessage1 = cboBeg1.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    Try
                        .BegMessage2 = cboBeg2.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    Try
                        .BegMessage3 = cboBeg3.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    Try
                        .BegMessage4 = cboBeg4.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    Try
                        .BegMessage5 = cboBeg5.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    Try
                        .EndMessage1 = cboEnd1.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    Try
                        .EndMessage2 = cboEnd2.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    Try
                        .EndMessage3 = cboEnd3.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    Try
                        .EndMessage4 = cboEnd4.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    Try
                        .EndMessage5 = cboEnd5.SelectedValue.ToString
                    Catch ex As Exception

                    End Try

                    ' One Try covers the whole warehouse block. If the warehouse combo has no
                    ' selection, the exception also skips setting StoresNumber.
                    Try

                        If _USERSEC_PXENCM.WarehouseProcessing = True AndAlso _USERSEC_PXENCD.QCCAllowPOStoresLink = True _
                            AndAlso _USERSEC_GUIPURCH.RemoteEntryUser = False Then

                            .Warehouse(False) = cboWarehouse.SelectedValue.ToString
                            If _USERSEC_PXENCM.AutoNumberStores = True Then
                                .StoresNumber = "000000"
                            Else
                                ' A typed stores number is left-padded with zeros to six
                                ' characters, for example "42" becomes "000042".
                                .StoresNumber = txtStores.Text.PadLeft(6, "0"c)
                            End If
                        End If
                    Catch ex As Exception
                        'we don't care if there is an exception
                    End Try


                    ' As with updates, success is read from AddSuccessful after the call.
                    .AddRequisition(False)
                    If .AddSuccessful = True Then
                        ClearOverride()
                        DisplayStatus("Add successful.")
                        _IsDirty = False
                        If _USERSEC_GUIPURCH.RemoteEntryUser Then
                            MsgBox("Requisition Number " & .AddedRQNumber & " has been added.", MsgBoxStyle.OkOnly, "Requisition Entry")
                        Else
                            ' When LogonSitePOInvisible is set, the message shows "******" in
                            ' place of the PO number actually assigned.
                            If _USERSEC_GUIPURCH.LogonSitePOInvisible = True Then
                                MsgBox("Requisition Number " & .AddedRQNumber & " and PO Number " & "****** have been added.", MsgBoxStyle.OkOnly, "Requisition Entry")
                            Else
                                MsgBox("Requisition Number " & .AddedRQNumber & " and PO Number " & .AddedPONumber & " have been added.", MsgBoxStyle.OkOnly, "Requisition Entry")
                            End If
                        End If

                        If booSaveAndReturn Then
                            _IsDirty = False
                            Me.Close()
                        Else
                            ' After an add without return, the form is reset for another
                            ' requisition rather than reloaded.
                            AddNewRequisition()
                        End If
                    Else
                        DisplayStatus("Add failed.")
                    End If
                End With
            End If
        End If


    End Sub
#End Region

    ''' <summary>
    ''' Fills blank percentages in grid column 3 so the account rows with an account in column 2
    ''' total 100. Rows that already have a nonzero percent are not changed, and nothing changes
    ''' when those rows total 100 or more or when no row has a zero percent. It always returns an
    ''' empty string.
    ''' </summary>
    Private Function AutoComputeAccountPercentages() As String

        Dim intRow As Integer = 0
        Dim dblTotalPercent As Double = 0
        Dim intZeroCount As Integer = 0
        Dim intZeroRows() As Integer = Nothing

        ' internalAcctControl is set up as an account field so its ClipText can show whether a
        ' row's account cell is really filled in.
        SetUpAccountLookup(internalAcctControl, False)

        'Compute Total Percent of filled in rows...
        For intRow = 0 To grdMain.RowCount - 1
            internalAcctControl.Text = CStr(grdMain.GetCellValue(2, intRow))
            ' Rows whose account text is blank are ignored both for the total and for the fill-in.
            If internalAcctControl.ClipText.Trim <> "" Then
                Dim dblPCT As Double
                Try
                    ' A percent cell that cannot be converted counts as 0, so that row becomes a
                    ' candidate for fill-in.
                    dblPCT = CDbl(grdMain.GetCellValue(3, intRow))
                Catch
                    dblPCT = 0
                End Try
                dblTotalPercent += dblPCT
                'Keep track of rows with no percents....
                If dblPCT = 0 Then
                    ' The array grows by one slot for each zero-percent row and keeps the row
                    ' indexes in grid order.
                    ReDim Preserve intZeroRows(intZeroCount)
                    intZeroRows(intZeroCount) = intRow
                    intZeroCount += 1
                End If
            End If
        Next

        'Find remainder of percent
        'Use remainder to fill in percentages
        'Example: 
        'Incoming= 0,0,0
        'Result: 33.33,33.33,33.34

        If dblTotalPercent < 100 Then 'Not complete
            Dim dblSplitPercent As Double = 0
            Dim dblFirstPercent As Double = 0
            ' The calculated Doubles pass through a money text box set to two-decimal precision,
            ' so the grid receives its formatted value rather than the raw Double.
            Dim txtPercent As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
            txtPercent.DisplayZeroWhenEmpty = False
            txtPercent.DisplayDollarSign = False
            txtPercent.DisplayCommas = True
            txtPercent.MoneyPrecision = 2
            txtPercent.AllowNegativeNumbers = True

            If intZeroCount > 0 Then
                Dim dblRemainder As Double = 100 - dblTotalPercent
                ' The remainder is split evenly among the zero rows, rounded to cents, with halves
                ' rounded away from zero.
                dblSplitPercent = Math.Round(dblRemainder / intZeroCount, 2, MidpointRounding.AwayFromZero)
                ' This value takes the split plus any rounding leftover. For three zero rows and
                ' total 0: split = 33.33, and this = 100 - 99.99 + 33.33 = 34.34 - 1 = 33.34. With
                ' rows 50, 0, 0: remainder 50, split 25, and this is 25.
                dblFirstPercent = dblRemainder - (dblSplitPercent * intZeroCount) + dblSplitPercent

                Dim i As Integer = 0
                For i = 0 To UBound(intZeroRows)
                    ' The leftover-adjusted value goes to the last zero row in grid order, not the
                    ' first, giving 33.33, 33.33, 33.34 in the example above.
                    If i = UBound(intZeroRows) Then
                        txtPercent.Text = dblFirstPercent.ToString
                        grdMain.SetCellValue(3, intZeroRows(i), txtPercent.FormattedValue)
                    Else
                        txtPercent.Text = dblSplitPercent.ToString
                        grdMain.SetCellValue(3, intZeroRows(i), txtPercent.FormattedValue)
                    End If

                Next

            End If
        End If

        Return ""

    End Function
End Class
