' Loads the requisition held in CurrentCO into the Change PO Cancel form and leaves the form
' view-only. DisplayData drives the flow: it clears the screen, runs the site access checks, fills
' the controls from CurrentCO (or only from its ChangeInfo when there is no requisition number),
' and then calls EnableDisableFields, setUpStatusStrips and DisplayStatus. VendorAddresses builds
' the vendor and remit address text from _Vendor, and EnableDisableFields sets visibility and
' editability. Form-level state shared across these calls includes _booREQBlockedBySite,
' _booLoadingNewReq, _IsDirty, _booWarningGiven, _booNeedToReloadRouting and the _dtRouting table.
Imports TELTANORSystem.GUI
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.AppSupport
Imports TELTANORSystem.DataValidation
Imports TELTANORSystem.DBFileProcessing

Partial Public Class frmChangeCancel
    Inherits System.Windows.Forms.Form

#Region "Form Member Methods"

    ''' <summary>
    ''' Returns early with _booREQBlockedBySite set when the user may not see the requisition.
    ''' Otherwise it fills the controls. Every exit runs the same closing calls and re-enables the
    ''' form, so a blocked requisition leaves the form in the same control state as a loaded one,
    ''' only with cleared fields.
    ''' </summary>
    Private Sub DisplayData()

        ' Input is shut off while controls are cleared and refilled; each return path below sets
        ' Enabled back to True.
        Me.Enabled = False
        ' Clearing comes before the access checks, so a blocked or voided requisition shows empty
        ' fields rather than the previous requisition's values.
        ClearScreen()

        ' Set _booREQBlockedBySite = False.  "True" means user is blocked due to remote site activity.
        _booREQBlockedBySite = False

        ' Check to see if we need to reload the Routing Groups.  (This will be needed if a Routing Group was removed 
        ' For the Requisition being displayed)
        If _booNeedToReloadRouting Then
            ' Reload _dtRoutingGroup
            LoadRoutingGroups()
        End If

        ' Check to see if CurrentCO is a Voided Requisition.  If so, display message and exit Sub.
        If CurrentCO.IsVoidedRequisition Then
            MsgBox("This requisition has been voided.", MsgBoxStyle.OkOnly, "Change PO Cancel")
            ' Notify User that they are blocked from this Requisition
            _booREQBlockedBySite = True
            ' EnableDisableFields runs before setUpStatusStrips and DisplayStatus here, in the
            ' same order as the normal end of the load.
            EnableDisableFields()
            setUpStatusStrips()
            DisplayStatus("")
            Me.Enabled = True
            Exit Sub
        End If

        ' Make sure that the user is only viewing Requisitions that were entered under their Site
        If _USERSEC_GUIPURCH.LogonSiteUser Then
            ' Applies only to LogonSiteUser. Any difference between the user's site and the
            ' requisition's site blocks the view, with no override checked.
            If (TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite <> CurrentCO.Site) Then
                MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Cancel")
                ' Notify User that they are blocked from this Requisition
                _booREQBlockedBySite = True
                EnableDisableFields()
                setUpStatusStrips()
                DisplayStatus("")
                Me.Enabled = True
                Exit Sub
            End If
        End If

        ' A remote entry user is held to their own site here only when there is no site table and
        ' no override. When the site table is filled, the block that follows decides instead.
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            ' Note: "RemoteSiteOverride" means that the user is allowed to see all Requisitions not just those 
            ' For their site.
            If (Not (_USERSEC_PXSITE.SiteTableFilled)) AndAlso (_USERSEC_PXENCD.RemoteSiteOverride = False) Then
                If TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite <> CurrentCO.Site Then
                    MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Cancel")
                    ' Notify User that they are blocked from this Requisition
                    _booREQBlockedBySite = True
                    EnableDisableFields()
                    setUpStatusStrips()
                    DisplayStatus("")
                    Me.Enabled = True
                    Exit Sub
                End If
            End If
        End If

        ' With a filled site table, a listed site jumps straight to ValidSite. For a site not in
        ' the table, a remote entry user with RemoteSiteOverride falls through to ValidSite and is
        ' allowed. A remote entry user without the override is blocked, and so is any other user.
        If _USERSEC_PXSITE.SiteTableFilled = True Then
            If _USERSEC_PXSITE.ValidSite(CurrentCO.Site) Then
                GoTo ValidSite
            Else
                ' If a site is not valid, they are a remote site user. If they are an override site user, they can view
                ' the purchase order. Otherwise, they are not allowed to see this Requisition. 
                If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
                    If _USERSEC_PXENCD.RemoteSiteOverride = False Then
                        ' Notify User that they are blocked from this Requisition
                        _booREQBlockedBySite = True
                        MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Cancel")
                        EnableDisableFields()
                        setUpStatusStrips()
                        DisplayStatus("")
                        Me.Enabled = True
                        Exit Sub
                    End If
                Else
                    ' Notify User that they are blocked from this Requisition
                    MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Cancel")
                    _booREQBlockedBySite = True
                    EnableDisableFields()
                    setUpStatusStrips()
                    DisplayStatus("")
                    Me.Enabled = True
                    Exit Sub
                End If
            End If
        End If

' Reached either by the GoTo or by falling through the checks above. Every path arriving here is
' allowed to view the requisition.
ValidSite:

        ' Stays True only while controls are being filled. It is set back to False next to the
        ' dirty flags once filling ends.
        _booLoadingNewReq = True

        ' If any assignment throws, the fields after it keep their cleared values, and execution
        ' continues at the flag reset, so the form is still re-enabled.
        Try
            ' A requisition number of "000000" or blank means only the ChangeInfo values are
            ' shown: PO date, vendor with addresses, shipping and site.
            If CurrentCO.ReqNumber = "000000" Or CurrentCO.ReqNumber.Trim = "" Then
                With CurrentCO.ChangeInfo
                    SetDateControl(dtpRemoteDate, .PODate)
                    txtVendor.Text = .Vendor
                    ' VendorAddresses reads txtVendor.Text, so the vendor text must be set before
                    ' this call.
                    VendorAddresses()
                    GetAdditionalAddress()
                    ' Shipping
                    txtShipping.Text = .Site
                    ' cboSite receives the site only when a site is required; txtSite always
                    ' receives it.
                    If _USERSEC_PXENCM.SiteRequired Then
                        cboSite.SelectedValue = .Site
                    End If
                    txtSite.Text = .Site
                End With
            Else
                With CurrentCO
                    ' Fill Form fields from CurrentCO object
                    txtControl.Text = .Control
                    txtReqNum.Text = .ReqNumber
                    txtPONumber.Text = .PONumber
                    cboConfirm.SelectedValue = .ConfirmingMessage
                    txtDescription.Text = .BoardDescription
                    cboShipLoc.SelectedValue = .ShippingAddress
                    txtShipping.Text = .ShippingAddress
                    If .DatePrinted.Trim = "" Then
                        tslPrinted.Text = "Date Printed: N/A"
                    Else
                        tslPrinted.Text = "Date Printed: " + .DatePrinted
                    End If
                    If _USERSEC_PXENCM.SiteRequired Then
                        cboSite.SelectedValue = .Site
                    End If
                    txtSite.Text = .Site
                    txtStores.Text = .StoresNumber
                    txtSubmittedBy.Text = .SubmittedBy
                    cboReleased.SelectedValue = .ReleasedFlag
                    SetDateControl(dtpDelDate, .DeliveryDate)
                    cboBuyer.SelectedValue = .Buyer
                    txtBuyer.Text = .Buyer
                    txtVendor.Text = .Vendor
                    ' Called after txtVendor is set. _Vendor is read for ShipPct only after this
                    ' call.
                    VendorAddresses()
                    GetAdditionalAddress()
                    'Vendor Ship Percent
                    txtShipPercent.Text = ""
                    If IsNothing(_Vendor.ShipPct) = False Then
                        txtShipPercent.Text = _Vendor.ShipPct
                    End If
                    ' cboAddressNum was reduced to the single "00 - Default" entry by ClearScreen
                    ' before VendorAddresses and GetAdditionalAddress ran.
                    SelectVendorAddressNumber(.VendorAddrNumber.Trim)
                    SetDateControl(dtpRemoteDate, .RemoteDate)
                    txtTax.Text = .Tax
                    txtDiscount.Text = .Discount
                    txtWarehouse.Text = .Warehouse(False)
                    If .DatePaid.Trim = "" Then
                        tslDatePaid.Text = "Date Paid: N/A"
                    Else
                        tslDatePaid.Text = "Date Paid: " + .DatePaid
                    End If
                    ' Blank or "00" shows N/A; for example "03" shows "Change Order: 03".
                    If .ChangeOrder.Trim = "" Or .ChangeOrder = "00" Then
                        tslChangeOrder.Text = "Change Order: N/A"
                    Else
                        tslChangeOrder.Text = "Change Order: " + .ChangeOrder
                    End If
                    cboPOType.SelectedValue = .POType
                    txtPOType.Text = .POType.Trim
                    cboCommodity.SelectedValue = .Commodity
                    txtTerms.Text = .Terms
                    txtFOB.Text = .FOB
                    '================================================================================
                    '   Routing Group
                    '================================================================================
                    'There is a scenario where a voided Routing group can have reqs in the system and a group is added.
                    'This will add the missing group to the datatable
                    Try  'try needed for invalid characters in filter
                        ' For example, a group of O'Neil gives the filter Group = 'O''Neil'.
                        Dim strGroupFilter As String
                        ' Apostrophes in the group are doubled so the filter stays valid. If the
                        ' DataView constructor throws, the empty Catch skips adding the row, and
                        ' cboRouting may not find the group.
                        strGroupFilter = "Group = '" & .RoutingGroup.Replace("'", "''") & "'"
                        Dim _odv As New DataView(_dtRouting, strGroupFilter, "Group", DataViewRowState.CurrentRows)
                        ' When the group is not in _dtRouting, a row with empty District and User
                        ' is added so cboRouting can select it. The reload flag makes the next
                        ' DisplayData call run LoadRoutingGroups, which rebuilds the table without
                        ' this added row.
                        If _odv.Count = 0 Then
                            Dim DT As DataTable = _dtRouting
                            Dim DR As DataRow = DT.NewRow
                            DR("District") = ""
                            DR("User") = ""
                            ' The row stores the unescaped group name; only the filter text needed
                            ' the doubled apostrophes.
                            DR("Group") = CurrentCO.RoutingGroup
                            DT.Rows.Add(DR)
                            _booNeedToReloadRouting = True
                        End If
                    Catch exc As Exception
                    End Try
                    ' If one assignment here throws, the rest of the block is skipped, and the
                    ' later message and misc controls keep their cleared values.
                    Try
                        cboRouting.SelectedValue = .RoutingGroup
                        SetDateControl(dtpMiscDate, .MiscDate)
                        txtMisc.Text = .MiscText
                        cboBeg1.SelectedValue = .BegMessage1
                        cboBeg2.SelectedValue = .BegMessage2
                        cboBeg3.SelectedValue = .BegMessage3
                        cboBeg4.SelectedValue = .BegMessage4
                        cboBeg5.SelectedValue = .BegMessage5
                        cboEnd1.SelectedValue = .EndMessage1
                        cboEnd2.SelectedValue = .EndMessage2
                        cboEnd3.SelectedValue = .EndMessage3
                        cboEnd4.SelectedValue = .EndMessage4
                        cboEnd5.SelectedValue = .EndMessage5
                        txtProg.Text = .MiscProgram
                        txtRoom.Text = .MiscRoom
                    Catch exc As Exception
                    End Try
                End With
            End If
        Catch exc As Exception
        End Try

        ' Set Form Level flags that keep track of changes to fields to make sure that
        ' The user is appropriately warned before their changes are deleted
        _IsDirty = False
        ' Flags are reset after filling, so the load itself does not count as a user change that
        ' would trigger a warning.
        _booWarningGiven = False
        _booLoadingNewReq = False
        ' Set outside the Try, so the audit text appears even when filling failed partway.
        tslAudit.Text = CurrentCO.AuditInfo

        ' Must follow the fill, because EnableDisableFields reads the Beg and End combo values to
        ' decide the tab captions.
        EnableDisableFields()
        setUpStatusStrips()
        'update translucent frame and status scroll boxes
        DisplayStatus("")
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Resets the address controls and then each direct child of grpMain by its type. Controls
    ''' nested inside child containers are not reached by the loop. The ten Beg and End combos are
    ''' then reset one by one, each in its own Try, so one failure does not stop the rest.
    ''' </summary>
    Private Sub ClearScreen()

        cboAddressNum.Clear()
        cboAddressNum.AddItem("00 - Default", "00")
        txtVenAddress.Clear()
        txtRemitAddress.Clear()
        txtAltAddress.Clear()
        txtBrowseAddress.Clear()
        txtAddNum.Clear()

        For Each c As Control In grpMain.Controls
            ' Select Case on a Type matches exact types only, so a subclass of one of these
            ' controls is left untouched.
            Select Case c.GetType()
                Case GetType(TELTANORCheckBox)
                    CType(c, TELTANORCheckBox).Checked = False
                Case GetType(TELTANORComboBox)
                    Try
                        ' The Try lets a combo whose first item cannot be selected, such as an
                        ' empty one, be skipped without ending the loop.
                        CType(c, TELTANORComboBox).SelectedIndex = 0
                    Catch exc As Exception
                    End Try
                Case GetType(TELTANORDateTimePicker2)
                    CType(c, TELTANORDateTimePicker2).ClearDate()
                Case GetType(TELTANORTextBox)
                    CType(c, TELTANORTextBox).Clear()
                Case GetType(System.Windows.Forms.MaskedTextBox)
                    CType(c, System.Windows.Forms.MaskedTextBox).Clear()
                Case GetType(TELTANORMoneyTextBoxControl)
                    CType(c, TELTANORMoneyTextBoxControl).Clear()
            End Select
        Next

        Try
            cboBeg1.SelectedIndex = 0
        Catch exc As Exception
        End Try

        Try
            cboBeg2.SelectedIndex = 0
        Catch exc As Exception
        End Try

        Try
            cboBeg3.SelectedIndex = 0
        Catch exc As Exception
        End Try

        Try
            cboBeg4.SelectedIndex = 0
        Catch exc As Exception
        End Try

        Try
            cboBeg5.SelectedIndex = 0
        Catch exc As Exception
        End Try

        Try
            cboEnd1.SelectedIndex = 0
        Catch exc As Exception
        End Try

        Try
            cboEnd2.SelectedIndex = 0
        Catch exc As Exception
        End Try

        Try
            cboEnd3.SelectedIndex = 0
        Catch exc As Exception
        End Try

        Try
            cboEnd4.SelectedIndex = 0
        Catch exc As Exception
        End Try

        Try
            cboEnd5.SelectedIndex = 0
        Catch exc As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Records the vendor text the addresses belong to, calls VendorRecord, and builds two
    ''' multi-line texts from _Vendor. Each text has the name, Addr1, any non-blank Addr2 and Addr3,
    ''' then "City, State  Zip". For example, name North Supply, Addr1 "12 First St", blank Addr2
    ''' and Addr3, city "Springfield ", state "IL", zip "62701" gives three lines, the last being
    ''' "Springfield, IL  62701".
    ''' </summary>
    Private Sub VendorAddresses()

        ' The vendor these addresses are for: txtVendor_Validated reloads them when the box differs.
        _VendorFieldValue = txtVendor.Text
        VendorRecord()

        'Clear Vendor Adresses if there is no _Vendor.No
        If _Vendor.No Is Nothing Then
            txtVenAddress.Text = ""
            txtRemitAddress.Text = ""
            Exit Sub
        End If

        'Vendor Address
        With _Vendor
            Dim strVenAddress As String
            strVenAddress = .Name
            strVenAddress += vbCrLf + .Addr1
            If .Addr2.Trim <> "" Then
                strVenAddress += vbCrLf + .Addr2
            End If
            If .Addr3.Trim <> "" Then
                strVenAddress += vbCrLf + .Addr3
            End If
            strVenAddress += vbCrLf + .City.Trim
            strVenAddress += ", " + .State.Trim
            strVenAddress += "  " + .Zip
            txtVenAddress.Text = strVenAddress
        End With
        'Remit Address
        With _Vendor
            Dim strRemitAddress As String
            ' The main address is reused as the remit address only when all six remit fields
            ' (name, three address lines, city, state) are blank. Rzip is not checked, so a remit
            ' record holding only a zip still takes this branch.
            If .Rname.Trim = "" And .Raddr1.Trim = "" And .Raddr2.Trim = "" And .Raddr3.Trim = "" And .Rcity.Trim = "" And .Rstate.Trim = "" Then
                strRemitAddress = .Name
                strRemitAddress += vbCrLf + .Addr1
                If .Addr2.Trim <> "" Then
                    strRemitAddress += vbCrLf + .Addr2
                End If
                If .Addr3.Trim <> "" Then
                    strRemitAddress += vbCrLf + .Addr3
                End If
                strRemitAddress += vbCrLf + .City.Trim
                strRemitAddress += ", " + .State.Trim
                strRemitAddress += "  " + .Zip
                txtRemitAddress.Text = strRemitAddress
            Else
                ' Otherwise the remit fields are used in the same layout, even if some of them are
                ' blank.
                strRemitAddress = .Rname
                strRemitAddress += vbCrLf + .Raddr1
                If .Raddr2.Trim <> "" Then
                    strRemitAddress += vbCrLf + .Raddr2
                End If
                If .Raddr3.Trim <> "" Then
                    strRemitAddress += vbCrLf + .Raddr3
                End If
                strRemitAddress += vbCrLf + .Rcity.Trim
                strRemitAddress += ", " + .Rstate.Trim
                strRemitAddress += "  " + .Rzip
                txtRemitAddress.Text = strRemitAddress
            End If
        End With

    End Sub

    ''' <summary>
    ''' Sets visibility from the server type, the user's security flags and the routing setting. It
    ''' then makes every data field non-editable and disables the navigation buttons, leaving the
    ''' form view-only. The whole body is in one Try, so an exception stops every setting after it.
    ''' </summary>
    Private Sub EnableDisableFields()
        ' Initialize Invisible Fields to Visible 
        ' (appropriate fields will be disabled and made invisible below)

        Try

            tsAddAddress.Visible = True

            tsShip.Visible = True

            tsBegMess.Visible = True

            tsEndMess.Visible = True

            ' The server type is trimmed before the comparison, so padded values such as "MPE "
            ' still hide the discount.
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
                'Hide Discount only for MPE
                lblDiscount.Visible = False
                lblPercent.Visible = False
                txtDiscount.Visible = False
            Else
                lblDiscount.Visible = True
                lblPercent.Visible = True
                txtDiscount.Visible = True
            End If

            ' Default Released Flag to Visible, this is then changed if a Remote User
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                cboReleased.Visible = False
                lblReleased.Visible = False
            Else
                cboReleased.Visible = True
                lblReleased.Visible = True
            End If

            ' Date Paid and Printed are Visible
            tslDatePaid.Visible = True
            tslPrinted.Visible = True

            ' Change Order is Visible
            tslChangeOrder.Visible = True

            ' Set Visibility of Routing Group based upon whether or not Routing is enabled
            If booRoutingEnabled Then
                cboRouting.Visible = True
                lblRouting.Visible = True
            Else
                cboRouting.Visible = False
                lblRouting.Visible = False
            End If

            ' Make sure that Menu Save Option is enabled
            mnuSave.Enabled = True
            tsbSave.Enabled = True

            ' Set Control Enabling based on Data Entry Fields

            ' Set fields listed below to Read Only
            SetGroupToReadOnly(grpMain)

            txtPONumber.Editable = False
            txtPONumber.TabStop = False
            txtControl.TabStop = False

            txtControl.Editable = False
            ' For QDBI with a required control number, txtControl gets a tab stop but stays
            ' non-editable.
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
                If _USERSEC_GUIPURCH.ControlNumberRequired Then
                    txtControl.TabStop = True
                    txtControl.Editable = False
                End If
            End If

            cboRouting.Editable = False
            txtReqNum.Editable = False
            txtReqNum.TabStop = False
            dtpRemoteDate.Editable = False
            cboConfirm.Editable = False
            txtDescription.Editable = False

            ' _EditPOType must be exactly "Y" for the combo to be used. Any other value, including
            ' "y", uses the text box. Visibility for both is set further down.
            If _EditPOType = "Y" Then
                cboPOType.Editable = False
            Else
                txtPOType.Editable = False
            End If

            cboShipLoc.Editable = False
            txtShipping.Editable = False
            txtSubmittedBy.Editable = False
            txtTax.Editable = False
            txtDiscount.Editable = False
            cboReleased.Editable = False

            ' Both branches leave the site fields non-editable; SiteRequired changes only whether
            ' cboSite takes a tab stop.
            If _USERSEC_PXENCM.SiteRequired Then
                cboSite.TabStop = True
                cboSite.Editable = False
                txtSite.Editable = False
            Else
                cboSite.TabStop = False
                cboSite.Editable = False
                txtSite.Editable = False
            End If

            cboBuyer.Editable = False
            txtBuyer.Editable = False
            dtpDelDate.Editable = False

            dtpMiscDate.Editable = False
            txtTerms.Editable = False
            txtFOB.Editable = False
            txtMisc.Editable = False
            txtRoom.Editable = False
            txtProg.Editable = False
            cboCommodity.Editable = False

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

            ' DisplayData fills both cboBuyer and txtBuyer, so whichever one is visible shows the
            ' buyer.
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                cboBuyer.Visible = True
                txtBuyer.Visible = False
            Else
                cboBuyer.Visible = False
                txtBuyer.Visible = True
            End If

            tslAudit.Visible = True

            tsReturnShip.Enabled = False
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

            ' Indicate that this is a Cancelled Requisition if 
            ' CurrentCO is a Cancelled Requisition
            If CurrentCO.IsCancelledReq Then
                tslCancelled.Visible = True
            Else
                tslCancelled.Visible = False
            End If

            ' Captions are reset first, so an asterisk left from an earlier requisition is removed
            ' before the checks below.
            tabBegin.Text = "Beg Message"
            tabEnd.Text = "End Message"

            Try
                ' Or evaluates all five values. A SelectedValue of Nothing reads as blank.
                If Convert.ToString(cboBeg1.SelectedValue).Trim <> "" Or _
                Convert.ToString(cboBeg2.SelectedValue).Trim <> "" Or _
                Convert.ToString(cboBeg3.SelectedValue).Trim <> "" Or _
                Convert.ToString(cboBeg4.SelectedValue).Trim <> "" Or _
                Convert.ToString(cboBeg5.SelectedValue).Trim <> "" Then
                    tabBegin.Text = "Beg Message*"
                End If
            Catch exc As Exception
            End Try

            Try
                ' Same rule as the Beg tab: any non-blank End message adds the asterisk.
                If Convert.ToString(cboEnd1.SelectedValue).Trim <> "" Or _
                Convert.ToString(cboEnd2.SelectedValue).Trim <> "" Or _
                Convert.ToString(cboEnd3.SelectedValue).Trim <> "" Or _
                Convert.ToString(cboEnd4.SelectedValue).Trim <> "" Or _
                Convert.ToString(cboEnd5.SelectedValue).Trim <> "" Then
                    tabEnd.Text = "End Message*"
                End If
            Catch exc As Exception
            End Try

            ' Vendor entry, lookup and the address navigation controls are all disabled, so the
            ' loaded vendor and address number cannot be changed here.
            txtVendor.Editable = False
            btnVendorLookup.Enabled = False

            mnuReturnAddr.Enabled = False
            tsReturnAdd.Enabled = False
            tsFirstAdd.Enabled = False
            tsLastAdd.Enabled = False
            tsNextAdd.Enabled = False
            tsPrevAdd.Enabled = False
            cboAddressNum.Editable = False

        Catch exc As Exception
        End Try

    End Sub


#End Region

End Class
