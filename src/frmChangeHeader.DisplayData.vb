' Loads the current requisition's header into the change form, but first decides whether the user
' may see it at all. DisplayData disables the form, clears it through ClearScreen, then runs the
' voided check and several site checks. Any failing check sets _booREQBlockedBySite, shows a
' message and ends with the same EnableDisableFields, setUpStatusStrips, DisplayStatus and
' re-enable sequence that a full load uses. On success it copies each CurrentCO field into its
' control while _booLoadingNewReq is set, and calls VendorAddresses to build the vendor and remit
' address blocks. It resets the dirty and warning flags once every control is filled.
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangeHeader
    Inherits System.Windows.Forms.Form

#Region "Properties"
#End Region

#Region " Private Methods "

#Region " Screen Setup and Loading "

    ''' <summary>
    ''' The form stays disabled for the whole load, and every exit path re-enables it. A new exit
    ''' added here must do the same, or the form is left unusable.
    ''' </summary>
    Private Sub DisplayData()

        Me.Enabled = False
        ClearScreen()
        ' Cleared first so that a block from the previously shown requisition does not carry over
        ' to this one.
        _booREQBlockedBySite = False

        ' The flag is set further down when a routing code missing from _dtRouting had a row
        ' appended, so the next display rebuilds the routing list first.
        If _booNeedToReloadRouting = True Then LoadRoutingGroups()

        ' The voided check comes before the site checks, so a voided requisition shows only the
        ' voided message.
        If CurrentCO.IsVoidedRequisition Then
            MsgBox("This requisition has been voided.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            _booREQBlockedBySite = True
            EnableDisableFields()
            setUpStatusStrips()
            DisplayStatus("")
            Me.Enabled = True
            Exit Sub
        End If

        'Display message for users assigned to a site if they have entered a requisition from a site they aren't assigned to
        If _USERSEC_GUIPURCH.LogonSiteUser Then
            ' Logon-site users may view only requisitions whose site exactly matches their own
            ' single user site.
            If TELTANORClass.UserSite <> CurrentCO.Site Then
                MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Header Data")
                _booREQBlockedBySite = True

                EnableDisableFields()
                setUpStatusStrips()
                DisplayStatus("")
                Me.Enabled = True
                Exit Sub

            End If
        End If

        'Display message for remote users who aren't assigned to the same site
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            ' Remote users are compared against their single user site only when the site table is
            ' empty and they have no override. When the table is filled, the check below handles
            ' them.
            If _USERSEC_PXSITE.SiteTableFilled = False Then
                If _USERSEC_PXENCD.RemoteSiteOverride = False Then
                    If TELTANORClass.UserSite <> CurrentCO.Site Then
                        MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Header Data")
                        _booREQBlockedBySite = True

                        EnableDisableFields()
                        setUpStatusStrips()
                        DisplayStatus("")
                        Me.Enabled = True
                        Exit Sub
                    End If
                End If
            End If
        End If

        'Display message if the Requisition is from a site the user is not assigned to, unless a remote user has the site override
        If _USERSEC_PXSITE.SiteTableFilled Then
            ' Only the False case acts. A remote user with RemoteSiteOverride set still loads a
            ' site that is not in the table, while any other user is blocked. For example, a
            ' non-remote user whose site list lacks the requisition's site gets the message and an
            ' empty form.
            Select Case _USERSEC_PXSITE.ValidSite(CurrentCO.Site)
                Case False
                    If _USERSEC_GUIPURCH.RemoteEntryUser Then
                        If _USERSEC_PXENCD.RemoteSiteOverride = False Then
                            _booREQBlockedBySite = True
                            MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Header Data")
                            EnableDisableFields()
                            setUpStatusStrips()
                            DisplayStatus("")
                            Me.Enabled = True
                            Exit Sub
                        End If
                    Else
                        MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, "Change PO Header Data")
                        _booREQBlockedBySite = True
                        EnableDisableFields()
                        setUpStatusStrips()
                        DisplayStatus("")
                        Me.Enabled = True
                        Exit Sub
                    End If
            End Select
        End If

        ' Raised for the whole fill and lowered only after _IsDirty is reset below, so any
        ' dirtying caused by filling the controls is discarded.
        _booLoadingNewReq = True

        With CurrentCO

            txtControl.Text = .Control
            txtReqNum.Text = .ReqNumber
            txtPONumber.Text = .PONumber
            cboConfirm.SelectedValue = .ConfirmingMessage

            txtDescription.Text = .BoardDescription

            ' The text box receives the stored value directly, so it shows the value even when the
            ' combo box has no matching item. Buyer and PO type are handled the same way.
            cboShipLoc.SelectedValue = .ShippingAddress
            txtShipping.Text = .ShippingAddress

            ' A blank or all-space date shows as N/A instead of an empty label.
            If .DatePrinted.Trim = "" Then
                tslPrinted.Text = "Date Printed: N/A"
            Else
                tslPrinted.Text = "Date Printed: " & .DatePrinted
            End If


            ' The site combo box is set only when the site is required, but txtSite always gets
            ' the value.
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
            ' Must follow the txtVendor assignment, because VendorAddresses reads txtVendor.Text
            ' to look up the vendor record.
            VendorAddresses()
            GetAdditionalAddress()

            'Vendor label for ship percent
            txtShipPercent.Text = ""
            ' _Vendor is filled by VendorRecord inside VendorAddresses, so this line depends on
            ' the call above.
            If Not IsNothing(_Vendor.ShipPct) Then txtShipPercent.Text = _Vendor.ShipPct

            'Address used for print page has to be selected after dropdown box is filled with addresses.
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

            ' Blank and "00" both mean no change order. For example, "01" shows "Change Order:
            ' 01", while "00" shows N/A.
            If .ChangeOrder.Trim = "" Or .ChangeOrder = "00" Then
                tslChangeOrder.Text = "Change Order: N/A"
            Else
                tslChangeOrder.Text = "Change Order: " & .ChangeOrder
            End If

            cboPOType.SelectedValue = .POType
            txtPOType.Text = .POType.Trim

            cboCommodity.SelectedValue = .Commodity
            txtTerms.Text = .Terms
            txtFOB.Text = .FOB


            'In case current routing code is not in _dtRouting a row is added for it which will not be deleted from the table.
            Try
                ' The filter matches the requisition's routing group exactly. For example, group
                ' AB gives "Group = 'AB'".
                Dim strRowFilter As String = "Group = '" & .RoutingGroup & "'"
                Dim dvView As New DataView(_dtRouting, strRowFilter, "Group", DataViewRowState.CurrentRows)
                ' When the group is not listed, a placeholder row is appended so that
                ' cboRouting.SelectedValue can select it below. Errors here are swallowed, and the
                ' selection is attempted regardless.
                If dvView.Count = 0 Then
                    Dim row As DataRow
                    row = _dtRouting.NewRow
                    row("District") = ""
                    row("User") = ""
                    row("Group") = CurrentCO.RoutingGroup
                    _dtRouting.Rows.Add(row)
                    ' Makes the next DisplayData reload the routing groups before use.
                    _booNeedToReloadRouting = True
                End If

            Catch exx As Exception

            End Try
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

        End With

        ' Everything set above counts as loaded data rather than user edits, so the dirty and
        ' warning state starts clean.
        _IsDirty = False
        _booWarningGiven = False
        _booLoadingNewReq = False

        tslAudit.Text = CurrentCO.AuditInfo

        EnableDisableFields()
        setUpStatusStrips()
        DisplayStatus("")

        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Resets the address combo to a single "00 - Default" entry. Vendor address numbers are
    ''' selected against this list during DisplayData.
    ''' </summary>
    Private Sub ClearScreen()

        cboAddressNum.Clear()
        cboAddressNum.AddItem("00 - Default", "00")

        txtVenAddress.Clear()
        txtRemitAddress.Clear()
        txtAltAddress.Clear()
        txtBrowseAddress.Clear()
        txtAddNum.Clear()

        ' Only direct children of grpMain are visited. Types are compared exactly, so a control
        ' derived from one of these classes is skipped.
        For Each frmControl As Control In grpMain.Controls

            If frmControl.GetType Is GetType(TELTANORCheckBox) Then
                DirectCast(frmControl, TELTANORCheckBox).Checked = False
            ElseIf frmControl.GetType Is GetType(TELTANORComboBox) Then
                ' Setting SelectedIndex to 0 throws when a combo box has no items, and the
                ' exception is ignored so clearing continues.
                Try
                    DirectCast(frmControl, TELTANORComboBox).SelectedIndex = 0
                Catch ex As Exception

                End Try
            ElseIf frmControl.GetType Is GetType(TELTANORDateTimePicker2) Then
                DirectCast(frmControl, TELTANORDateTimePicker2).ClearDate()
            ElseIf frmControl.GetType Is GetType(TELTANORTextBox) Then
                DirectCast(frmControl, TELTANORTextBox).Clear()
            ElseIf frmControl.GetType Is GetType(MaskedTextBox) Then
                DirectCast(frmControl, System.Windows.Forms.MaskedTextBox).Clear()
            ElseIf frmControl.GetType Is GetType(TELTANORMoneyTextBoxControl) Then
                DirectCast(frmControl, TELTANORMoneyTextBoxControl).Clear()
            End If
        Next
        ' Each message combo is reset in its own Try, so an empty list in one does not stop the
        ' rest from resetting.
        Try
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

    Private Sub VendorAddresses()

        ' The vendor these addresses are for: txtVendor_Validated reloads them when the box differs.
        _VendorFieldValue = txtVendor.Text
        ' VendorRecord fills _Vendor, and every field read below comes from it.
        VendorRecord()

        ' When no vendor record was found, both address boxes are emptied.
        If _Vendor.No Is Nothing Then
            txtVenAddress.Text = ""
            txtRemitAddress.Text = ""


        Else

            With _Vendor
                Dim maddress As String = .Name
                maddress = maddress & vbCrLf & .Addr1

                If .Addr2.Trim <> "" Then
                    maddress = maddress & vbCrLf & .Addr2

                End If

                If .Addr3.Trim <> "" Then
                    maddress = maddress & vbCrLf & .Addr3

                End If

                maddress = maddress & vbCrLf & .City.Trim
                maddress = maddress & ", " & .State.Trim
                maddress = maddress & "  " & .Zip
                txtVenAddress.Text = maddress

            End With

            'Remit address. If no remit address use main address.
            With _Vendor

                ' The remit address falls back to the main address only when all six remit fields
                ' are blank. Rzip is not checked, so a remit zip on its own still uses the main
                ' address.
                If .Rname.Trim = "" And _
                    .Raddr1.Trim = "" And _
                    .Raddr2.Trim = "" And _
                    .Raddr3.Trim = "" And _
                    .Rcity.Trim = "" And _
                    .Rstate.Trim = "" Then
                    Dim remitaddress As String = .Name
                    remitaddress = remitaddress & vbCrLf & .Addr1

                    If .Addr2.Trim <> "" Then
                        remitaddress = remitaddress & vbCrLf & .Addr2
                    End If

                    If .Addr3.Trim <> "" Then
                        remitaddress = remitaddress & vbCrLf & .Addr3
                    End If

                    remitaddress = remitaddress & vbCrLf & .City.Trim
                    remitaddress = remitaddress & ", " & .State.Trim
                    remitaddress = remitaddress & "  " & .Zip
                    txtRemitAddress.Text = remitaddress

                Else
                    Dim remitaddress As String = .Rname
                    remitaddress = remitaddress & vbCrLf & .Raddr1

                    If .Raddr2.Trim <> "" Then
                        remitaddress = remitaddress & vbCrLf & .Raddr2

                    End If

                    If .Raddr3.Trim <> "" Then
                        remitaddress = remitaddress & vbCrLf & .Raddr3

                    End If

                    remitaddress = remitaddress & vbCrLf & .Rcity.Trim
                    remitaddress = remitaddress & ", " & .Rstate.Trim
                    remitaddress = remitaddress & "  " & .Rzip
                    txtRemitAddress.Text = remitaddress

                End If

            End With

        End If

    End Sub

#End Region

#End Region

End Class
