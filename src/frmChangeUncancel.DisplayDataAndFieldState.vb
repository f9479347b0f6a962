' Shows the current requisition held in CurrentCO on the change/uncancel form and then locks the
' form so the record can only be viewed. DisplayData disables the form and calls ClearScreen to
' wipe the old values. It then runs a chain of site-authorization checks that can stop early.
' Otherwise it copies the record into the controls, or only a few defaults from ChangeInfo when
' the requisition number is blank or "000000". VendorAddresses builds the vendor and remit address
' text from _Vendor, and EnableDisableFields ends every DisplayData path by setting visibility and
' making fields non-editable. Flags such as _booREQBlockedBySite, _booLoadingNewReq, _IsDirty and
' _booNeedToReloadRouting are form state shared with the rest of the partial class.
Imports TELTANORSystem.GUI.Common
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports QSSPOREQSystem
Imports TELTANORSystem.Logging

Partial Public Class frmChangeUncancel
    Inherits Form

#Region "Private Method DisplayData()"

    '' PURPOSE: Displays a purchase Order on the screen
    '' PARAMETERS: NONE
    '' RETURNS: NONE

    Private Sub DisplayData()
        ' The form stays disabled while controls are cleared and refilled, so user input cannot
        ' interleave with the load. Every exit path below re-enables it, and any new early Exit
        ' Sub must do the same.
        Me.Enabled = False
        '
        '--Clear screen to erase any residual data
        '
        ClearScreen()
        ' Reset before the checks so a block from the previously shown requisition does not carry
        ' over. Each rejection branch below sets it back to True.
        _booREQBlockedBySite = False
        '
        If _booNeedToReloadRouting Then
            ' The flag is set further down when the requisition's routing group was missing from
            ' _dtRouting and a placeholder row was appended. The routing list is then reloaded
            ' before the next requisition is shown.
            LoadRoutingGroups()
        End If
        '
        '--If the requisition was voided, remove it from the screen return 
        If (CurrentCO.IsVoidedRequisition = True) Then
            ' A voided requisition is rejected before any field is filled. The screen stays as
            ' ClearScreen left it, but the field states and status strips are still refreshed.
            MsgBox("This requisition has been voided.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
            _booREQBlockedBySite = True
            EnableDisableFields()
            setUpStatusStrips()
            DisplayStatus("")
            Me.Enabled = True
            Exit Sub
        ElseIf (_USERSEC_GUIPURCH.LogonSiteUser = True AndAlso Not TELTANORClass.UserSite = CurrentCO.Site) Then
            MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
            _booREQBlockedBySite = True
            EnableDisableFields()
            setUpStatusStrips()
            DisplayStatus("")
            Me.Enabled = True
            Exit Sub
        ElseIf (_USERSEC_GUIPURCH.RemoteEntryUser = True AndAlso Not _USERSEC_PXSITE.SiteTableFilled = True AndAlso Not _USERSEC_PXENCD.RemoteSiteOverride = True AndAlso Not TELTANORClass.UserSite = CurrentCO.Site) Then
            MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
            _booREQBlockedBySite = True
            EnableDisableFields()
            setUpStatusStrips()
            DisplayStatus("")
            Me.Enabled = True
            Exit Sub
        ElseIf _USERSEC_PXSITE.SiteTableFilled = True AndAlso _USERSEC_PXSITE.ValidSite(CurrentCO.Site) = False Then
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                If _USERSEC_PXENCD.RemoteSiteOverride Then
                    'ok to leave
                Else
                    _booREQBlockedBySite = True
                    MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                    EnableDisableFields()
                    setUpStatusStrips()
                    DisplayStatus("")
                    Me.Enabled = True
                    Exit Sub
                End If
            Else
                MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                _booREQBlockedBySite = True
                EnableDisableFields()
                setUpStatusStrips()
                DisplayStatus("")
                Me.Enabled = True
                Exit Sub

            End If
        End If

        ' Stays True only while the fields are filled. It is lowered together with _IsDirty and
        ' _booWarningGiven after the Try, even when filling throws.
        _booLoadingNewReq = True

        '--Fill Fields with appropriate info
        Try
            '' Load screen with NEW Purchase Order from Database PXREQ
            ''--If Adding a new Requisition-- Do NOT fill screen just default some of the date pickers based on the previous PO
            If (CurrentCO.ReqNumber = "000000") Or (CurrentCO.ReqNumber.Trim = "") Then

                '--Fill our variables with the default information
                With CurrentCO.ChangeInfo
                    ' For a new requisition only the remote date, vendor, addresses, shipping and
                    ' site come from ChangeInfo, and every other field keeps its cleared value. If
                    ' CDate cannot convert PODate, the outer Catch swallows the error and the
                    ' vendor and site fields stay empty.
                    SetDateControl(dtpRemoteDate, CDate(.PODate))  '=====First Field in Grid
                    txtVendor.Text = .Vendor
                    ' VendorAddresses reads txtVendor, so the vendor box must be filled before
                    ' this call.
                    VendorAddresses()
                    GetAdditionalAddress()
                    txtShipping.Text = .Site
                    If _USERSEC_PXENCM.SiteRequired Then
                        ' cboSite is only set when a site is required, while txtSite receives the
                        ' site in either case.
                        cboSite.SelectedValue = CStr(.Site)
                    End If
                    txtSite.Text = .Site
                End With
            Else
                '--Fill our variables with the CurrentPO information

                With CurrentCO
                    txtControl.Text = .Control
                    txtReqNum.Text = .ReqNumber
                    txtPONumber.Text = .PONumber
                    cboConfirm.SelectedValue = CStr(.ConfirmingMessage)
                    txtDescription.Text = .BoardDescription
                    cboShipLoc.SelectedValue = CStr(.ShippingAddress)
                    txtShipping.Text = .ShippingAddress

                    ' Status strip texts fall back to N/A when blank. The same pattern follows for
                    ' the paid date and the change order.
                    If .DatePrinted.Trim = "" Then
                        tslPrinted.Text = "Date Printed: N/A"
                    Else
                        tslPrinted.Text = "Date Printed: " & .DatePrinted
                    End If
                    If _USERSEC_PXENCM.SiteRequired Then
                        cboSite.SelectedValue = CStr(.Site)
                    End If

                    txtSite.Text = .Site
                    txtStores.Text = .StoresNumber
                    txtSubmittedBy.Text = .SubmittedBy
                    cboReleased.SelectedValue = CStr(.ReleasedFlag)
                    SetDateControl(dtpDelDate, .DeliveryDate)
                    cboBuyer.SelectedValue = CStr(.Buyer)
                    txtBuyer.Text = .Buyer
                    txtVendor.Text = .Vendor
                    VendorAddresses()
                    GetAdditionalAddress()
                    txtShipPercent.Text = ""
                    ' The box was blanked just above, so a vendor without ShipPct shows nothing
                    ' rather than the previous vendor's percentage.
                    If Not IsNothing(_Vendor.ShipPct) Then
                        txtShipPercent.Text = _Vendor.ShipPct
                    End If

                    ' ClearScreen left only the "00 - Default" entry in cboAddressNum. The trimmed
                    ' address number is selected after the vendor address calls above have run.
                    SelectVendorAddressNumber(.VendorAddrNumber.Trim)

                    SetDateControl(dtpRemoteDate, .RemoteDate)
                    txtTax.Text = .Tax
                    txtDiscount.Text = .Discount
                    txtWarehouse.Text = .Warehouse(False)
                    If .DatePaid.Trim = "" Then
                        tslDatePaid.Text = "Date Paid: N/A"
                    Else
                        tslDatePaid.Text = "Date Paid: " & .DatePaid
                    End If
                    ' A blank or "00" change order shows N/A. A value of "03" displays as "Change
                    ' Order: 03".
                    If .ChangeOrder.Trim = "" Or .ChangeOrder = "00" Then
                        tslChangeOrder.Text = "Change Order: N/A"
                    Else
                        tslChangeOrder.Text = "Change Order: " & .ChangeOrder
                    End If
                    cboPOType.SelectedValue = CStr(.POType)
                    ' The trimmed type also goes into txtPOType because EnableDisableFields shows
                    ' either the combo or this box, depending on _EditPOType.
                    txtPOType.Text = CStr(.POType).Trim

                    cboCommodity.SelectedValue = CStr(.Commodity)

                    txtTerms.Text = .Terms
                    txtFOB.Text = .FOB

                    ' The group is quoted into a DataView row filter that counts the matching
                    ' current rows of _dtRouting. A filter that fails, for instance because the
                    ' group contains an apostrophe, is swallowed by the empty Catch, and the combo
                    ' below is still set.
                    Try
                        Dim strFilter As String = "Group = '" & .RoutingGroup & "'"
                        Dim dv As New DataView(_dtRouting, strFilter, "Group", DataViewRowState.CurrentRows)
                        ' When no row carries this group, a row with blank District and User is
                        ' appended to the shared _dtRouting before cboRouting is set. The reload
                        ' flag makes the next DisplayData call LoadRoutingGroups first.
                        If dv.Count = 0 Then
                            Dim dt As DataTable = _dtRouting
                            Dim dr As DataRow = dt.NewRow
                            dr("District") = ""
                            dr("User") = ""
                            dr("Group") = CurrentCO.RoutingGroup
                            dt.Rows.Add(dr)
                            _booNeedToReloadRouting = True
                        End If
                    Catch ex As Exception

                    End Try

                    cboRouting.SelectedValue = CStr(.RoutingGroup)
                    SetDateControl(dtpMiscDate, .MiscDate)
                    txtMisc.Text = .MiscText
                    ' The five beginning and five ending message slots map one to one onto
                    ' cboBeg1-5 and cboEnd1-5. EnableDisableFields later reads these selections to
                    ' mark the tab captions.
                    cboBeg1.SelectedValue = CStr(.BegMessage1)
                    cboBeg2.SelectedValue = CStr(.BegMessage2)
                    cboBeg3.SelectedValue = CStr(.BegMessage3)
                    cboBeg4.SelectedValue = CStr(.BegMessage4)
                    cboBeg5.SelectedValue = CStr(.BegMessage5)
                    cboEnd1.SelectedValue = CStr(.EndMessage1)
                    cboEnd2.SelectedValue = CStr(.EndMessage2)
                    cboEnd3.SelectedValue = CStr(.EndMessage3)
                    cboEnd4.SelectedValue = CStr(.EndMessage4)
                    cboEnd5.SelectedValue = CStr(.EndMessage5)
                    txtProg.Text = .MiscProgram
                    txtRoom.Text = .MiscRoom
                End With
            End If
        Catch ex As Exception
            'do nothing except catch it so the program doesn't crash
        End Try

        ' Runs even when filling threw, because the Catch above swallows errors. A partly filled
        ' screen therefore still counts as clean and unwarned.
        _IsDirty = False : _booWarningGiven = False : _booLoadingNewReq = False
        tslAudit.Text = CurrentCO.AuditInfo
        '--Disable Some Fields
        EnableDisableFields()
        setUpStatusStrips()
        DisplayStatus("")
        Me.Enabled = True

    End Sub

#End Region

#Region "Private Method ClearScreen"

    '' PURPOSE: Clears Screen
    '' PARAMETERS: NONE
    '' RETURNS: NONE

    Private Sub ClearScreen()
        '-- Clear all of the ComboBoxes with database data in them
        cboAddressNum.Clear()
        ' The address-number combo is emptied and given its single default entry, shown as "00 -
        ' Default" with value "00".
        cboAddressNum.AddItem("00 - Default", "00")

        txtVenAddress.Clear()
        txtRemitAddress.Clear()
        txtAltAddress.Clear()
        txtBrowseAddress.Clear()
        txtAddNum.Clear()

        ' Only direct children of grpMain are reset, and types are compared exactly with Is. A
        ' subclass of one of these control types, or a control nested inside a child container, is
        ' skipped.
        For Each myObject As Control In Me.grpMain.Controls
            If myObject.GetType Is GetType(TELTANORCheckBox) Then
                CType(myObject, TELTANORCheckBox).Checked = False
            ElseIf myObject.GetType Is GetType(TELTANORComboBox) Then
                Try
                    ' Setting index 0 can fail, for example on a combo with no items. The error is
                    ' ignored and the loop moves on to the next control.
                    CType(myObject, TELTANORComboBox).SelectedIndex = 0
                Catch ex As Exception
                    'do nothing except catch it so the program doesn't crash
                End Try
            ElseIf myObject.GetType Is GetType(TELTANORDateTimePicker2) Then
                CType(myObject, TELTANORDateTimePicker2).ClearDate()
            ElseIf myObject.GetType Is GetType(TELTANORTextBox) Then
                CType(myObject, TELTANORTextBox).Clear()

            ElseIf myObject.GetType Is GetType(MaskedTextBox) Then

                CType(myObject, MaskedTextBox).Clear()
            ElseIf myObject.GetType Is GetType(TELTANORMoneyTextBoxControl) Then
                CType(myObject, TELTANORMoneyTextBoxControl).Clear()
            End If
        Next

        Try
            ' Each message combo is reset in its own Try, so a failure on one still lets the
            ' others reset. This also covers them if they are not direct children of grpMain.
            cboBeg1.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            cboBeg2.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            cboBeg3.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            cboBeg4.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            cboBeg5.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            cboEnd1.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            cboEnd2.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            cboEnd3.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            cboEnd4.SelectedIndex = 0
        Catch ex As Exception

        End Try
        Try
            cboEnd5.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Private Method VendorAddresses"


    '' PURPOSE: Fills the vendor addresses for the samples
    '' PARAMETERS: NONE
    '' RETURNS: NONE
    Private Sub VendorAddresses()
        ' The vendor these addresses are for: txtVendor_Validated reloads them when the box differs.
        _VendorFieldValue = txtVendor.Text
        ' _Vendor is read only after VendorRecord has run for the vendor value recorded above.
        VendorRecord()

        With _Vendor
            ' A vendor whose No is Nothing counts as not found. Both address boxes are blanked and
            ' the remit logic is skipped.
            If .No Is Nothing Then
                txtVenAddress.Text = ""
                txtRemitAddress.Text = ""
                Exit Sub
            End If
            Dim VendorBuffer As String
            VendorBuffer = .Name
            VendorBuffer = VendorBuffer & ControlChars.NewLine & .Addr1
            If .Addr2.Trim <> "" Then VendorBuffer = VendorBuffer & ControlChars.NewLine & .Addr2
            If .Addr3.Trim <> "" Then VendorBuffer = VendorBuffer & ControlChars.NewLine & .Addr3


            VendorBuffer = VendorBuffer & ControlChars.NewLine & .City.Trim
            VendorBuffer = VendorBuffer & ", " & .State.Trim
            VendorBuffer = VendorBuffer & "  " & .Zip

            txtVenAddress.Text = VendorBuffer

            'checks to see if remit address is same as vendor address
            With _Vendor
                ' The remit address counts as absent only when name, all three street lines, city
                ' and state are blank. Rzip is not tested, so a lone remit zip still leads to the
                ' vendor address being copied as the remit address.
                If .Rname.Trim = "" And .Raddr1.Trim = "" And _
                .Raddr2.Trim = "" And .Raddr3.Trim = "" And .Rcity.Trim = "" And .Rstate.Trim = "" Then
                    VendorBuffer = .Name
                    VendorBuffer = VendorBuffer & ControlChars.NewLine & .Addr1
                    If .Addr2.Trim <> "" Then VendorBuffer = VendorBuffer & ControlChars.NewLine & .Addr2
                    If .Addr3.Trim <> "" Then VendorBuffer = VendorBuffer & ControlChars.NewLine & .Addr3

                    VendorBuffer = VendorBuffer & ControlChars.NewLine & .City.Trim
                    VendorBuffer = VendorBuffer & ", " & .State.Trim
                    VendorBuffer = VendorBuffer & "  " & .Zip

                    txtRemitAddress.Text = VendorBuffer
                    Exit Sub
                End If
            End With

            'fills the remit address another way if the remit address is different than the vendor address
            VendorBuffer = .Rname
            ' Otherwise the remit block is built in the same layout from the R fields, with Rzip
            ' as the zip.
            VendorBuffer = VendorBuffer & ControlChars.NewLine & .Raddr1
            If .Raddr2.Trim <> "" Then VendorBuffer = VendorBuffer & ControlChars.NewLine & .Raddr2
            If .Raddr3.Trim <> "" Then VendorBuffer = VendorBuffer & ControlChars.NewLine & .Raddr3

            VendorBuffer = VendorBuffer & ControlChars.NewLine & .Rcity.Trim
            VendorBuffer = VendorBuffer & ", " & .Rstate.Trim
            VendorBuffer = VendorBuffer & "  " & .Rzip

            txtRemitAddress.Text = VendorBuffer

        End With
    End Sub
#End Region

#Region "Private Enable/DisableFields"
    ''' <summary>
    ''' Called at the end of every DisplayData path, including blocked ones, so the screen ends up
    ''' view-only either way. Visibility depends on server type, user permissions and settings,
    ''' while every field listed below is set non-editable after SetGroupToReadOnly.
    ''' </summary>
    Private Sub EnableDisableFields()
        ' PURPOSE:	 Enable or Disable Fields according to Permissions
        ' NOTES:    A disabled field cannot be edited.  If the disabled field is something
        '                 that can be selected in a combo or checked in a checkbox the field
        '                 value is locked so it can't be selected or checked.

        Try
            tsAddAddress.Visible = True

            tsShip.Visible = True

            tsBegMess.Visible = True

            tsEndMess.Visible = True

            '---Toggle the Labels to visible
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then
                ' On an MPE server the discount label, percent sign and box are hidden; any other
                ' server type shows them.
                lblDiscount.Visible = False
                lblPercent.Visible = False
                txtDiscount.Visible = False
            Else
                lblDiscount.Visible = True
                lblPercent.Visible = True
                txtDiscount.Visible = True
            End If

            If (_USERSEC_GUIPURCH.RemoteEntryUser = True) Then
                ' The released flag and its label are hidden from remote entry users and shown to
                ' everyone else.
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



            '---Set every control in grpMain to readonly
            SetGroupToReadOnly(grpMain)

            '---Set specific controls editable if they can be (Each one is on Paper Form)
            '--R.Number
            txtPONumber.Editable = False
            txtPONumber.TabStop = False
            txtControl.TabStop = False
            txtControl.Editable = False


            ' On a QDBI server with control numbers required, txtControl becomes a tab stop but
            ' stays non-editable.
            If _MySocketProxy.ServerDataType.Trim = "QDBI" Then
                If _USERSEC_GUIPURCH.ControlNumberRequired = True Then
                    txtControl.TabStop = True
                    txtControl.Editable = False
                End If
            End If
            cboRouting.Editable = False
            txtReqNum.Editable = False
            txtReqNum.TabStop = False
            '--R.Date

            dtpRemoteDate.Editable = False
            ''--Confirm
            cboConfirm.Editable = False
            '--Description
            txtDescription.Editable = False
            '--P/O Type
            If _EditPOType = "Y" Then
                ' With _EditPOType "Y" the combo is the P/O type control, otherwise the text box
                ' is. The visible one is non-editable either way, and the matching visibility
                ' switch comes further down.
                cboPOType.Editable = False
            Else
                txtPOType.Editable = False
            End If

            '--Ship Loc
            cboShipLoc.Editable = False
            txtShipping.Editable = False

            ''--Submitted by
            txtSubmittedBy.Editable = False
            '--Tax
            txtTax.Editable = False
            ''--Discount
            txtDiscount.Editable = False
            '--Releasd
            cboReleased.Editable = False
            '--Site
            If _USERSEC_PXENCM.SiteRequired Then
                ' A required site keeps cboSite as a tab stop. In both cases the combo and the
                ' text box are non-editable.
                cboSite.TabStop = True
                cboSite.Editable = False
                txtSite.Editable = False
            Else
                cboSite.TabStop = False
                cboSite.Editable = False
                txtSite.Editable = False
            End If

            '--Buyer
            cboBuyer.Editable = False
            txtBuyer.Editable = False

            '--D.Date
            dtpDelDate.Editable = False

            '--Misc.Date
            dtpMiscDate.Editable = False

            '--Terms
            txtTerms.Editable = False
            '--FOB
            txtFOB.Editable = False

            '--Misc Text
            txtMisc.Editable = False
            '--Misc Room
            txtRoom.Editable = False
            '--Misc Pgm
            txtProg.Editable = False


            '--Commodity
            cboCommodity.Editable = False

            ' -- Beg Messages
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

            If _EditPOType = "Y" Then
                txtPOType.Visible = False
                cboPOType.Visible = True
            Else
                txtPOType.Visible = True
                cboPOType.Visible = False
            End If


            ' BuyerCodeRequired shows the buyer combo instead of the plain box. DisplayData fills
            ' both, so either choice shows the buyer.
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                cboBuyer.Visible = True
                txtBuyer.Visible = False
            Else
                cboBuyer.Visible = False
                txtBuyer.Visible = True
            End If

            tslAudit.Visible = True

            '--Disable tool strip buttons at the bottom of the screen
            tsReturnShip.Enabled = False
            ' The shipping navigation buttons, and every beginning and ending message button, are
            ' disabled.
            tsFirstShip.Enabled = False
            tsLastShip.Enabled = False
            tsNextShip.Enabled = False
            tsPrevShip.Enabled = False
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

            '--Set appropriate tabs
            If CurrentCO.IsCancelledReq = True Then
                ' tslCancelled is shown only for a cancelled requisition.
                tslCancelled.Visible = True
            Else
                tslCancelled.Visible = False
            End If

            'change the label to show that there are messages
            tabBegin.Text = "Beg Message"
            ' Captions are reset first, so an asterisk left from the previous requisition
            ' disappears when the current one has no messages.
            tabEnd.Text = "End Message"

            Try
                ' An asterisk marks a tab with at least one non-blank message. A Nothing
                ' SelectedValue counts as a blank message.
                If (Convert.ToString(cboBeg1.SelectedValue).Trim <> "") Or (Convert.ToString(cboBeg2.SelectedValue).Trim <> "") Or (Convert.ToString(cboBeg3.SelectedValue).Trim <> "") Or (Convert.ToString(cboBeg4.SelectedValue).Trim <> "") Or (Convert.ToString(cboBeg5.SelectedValue).Trim <> "") Then
                    tabBegin.Text = "Beg Message*"
                End If
            Catch ex As Exception

            End Try

            Try
                ' Same test for the ending messages: if only cboEnd3 holds a value, the tab reads
                ' "End Message*".
                If (Convert.ToString(cboEnd1.SelectedValue).Trim <> "") Or (Convert.ToString(cboEnd2.SelectedValue).Trim <> "") Or (Convert.ToString(cboEnd3.SelectedValue).Trim <> "") Or (Convert.ToString(cboEnd4.SelectedValue).Trim <> "") Or (Convert.ToString(cboEnd5.SelectedValue).Trim <> "") Then
                    tabEnd.Text = "End Message*"
                End If
            Catch ex As Exception

            End Try


            ' Vendor entry, lookup and all additional-address navigation are disabled last. If
            ' anything above throws, the empty Catch skips these lines and they keep whatever
            ' state they had.
            txtVendor.Editable = False
            btnVendorLookup.Enabled = False
            '--Toolbar Menu Update
            mnuReturnAddr.Enabled = False

            '--Tool Bar Update
            tsReturnAdd.Enabled = False
            tsFirstAdd.Enabled = False
            tsLastAdd.Enabled = False
            tsNextAdd.Enabled = False
            tsPrevAdd.Enabled = False
            cboAddressNum.Editable = False

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
