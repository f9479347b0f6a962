' Loads a requisition into the PO copy form and builds the list of sites the user may pick from.
' BuildDatatableForSite derives a site access level from the security flags and refills _dtSite
' with a blank row, the permitted sites and a "0000" default site. DisplayData first refuses
' voided requisitions and those from a site the user may not view; a refusal sets
' _booREQBlockedBySite, refreshes field states and the status strip, and returns. Otherwise it
' clears the form through ClearScreen and copies the requisition into the controls. It then calls
' VendorAddresses to fill the vendor and remit boxes and fills the account grid from one of two
' copy data sets.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases.GLDSYS

Partial Public Class frmPOCopy
    Inherits System.Windows.Forms.Form

    ' Private Members...

    Private Sub BuildDatatableForSite()

        Try
            ' The access level is "A" for every site, "U" for sites that ValidSite accepts, or "L"
            ' for the logon site UserSite only. Every branch below overwrites this default.
            Dim siteUserSecurity As String = "A"

            ' With a filled site table, a remote entry user with the override gets "A" and all
            ' other users get "U". Without it, a remote entry user without the override gets "L"
            ' and everyone else gets "A".
            If _USERSEC_PXSITE.SiteTableFilled = True Then
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    If _USERSEC_PXENCD.RemoteSiteOverride Then
                        siteUserSecurity = "A"
                    Else
                        siteUserSecurity = "U"
                    End If
                Else
                    siteUserSecurity = "U"
                End If
            Else
                If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
                    If _USERSEC_PXENCD.RemoteSiteOverride = True Then
                        siteUserSecurity = "A"
                    Else
                        siteUserSecurity = "L"
                    End If
                Else
                    siteUserSecurity = "A"
                End If
            End If

            ' Logon-site users are limited to their own site whatever was chosen above. For
            ' example, a filled table plus the override would give "A", but this line turns it
            ' into "L".
            If _USERSEC_GUIPURCH.LogonSiteUser = True Then siteUserSecurity = "L"

            Dim dt As DataTable = _dtSite
            Dim dr As DataRow

            ' Clear removes the rows but keeps the columns, so the columns are added only once,
            ' tracked by _dtSiteColumnAdded. Adding them again would fail on the duplicate column
            ' names.
            dt.Clear()

            If _dtSiteColumnAdded = False Then
                dt.Columns.Add("No", Type.GetType("System.String"))
                dt.Columns.Add("Name", Type.GetType("System.String"))
                dt.Columns.Add("Description", Type.GetType("System.String"))
                dt.Columns.Add("Display", Type.GetType("System.String"))

                ' The key on "No" lets Rows.Find look up "0000" below. It also makes Rows.Add
                ' throw on a repeated site number, which ends the fill through the empty Catch
                ' with only the rows added so far.
                dt.PrimaryKey = New DataColumn() {dt.Columns("No")}
                _dtSiteColumnAdded = True
            End If

            ' The first row is blank in every column, giving an empty choice at the top of the
            ' list.
            dr = dt.NewRow

            dr("No") = ""
            dr("Name") = ""
            dr("Description") = ""
            dr("Display") = ""

            dt.Rows.Add(dr)

            ' Location records are fetched from the server only when the district held in
            ' _SiteRecords differs from UserDiNo; otherwise the cached records are reused.
            If _SiteRecords.CurrentDist <> UserDiNo Then
                _SiteRecords.District = UserDiNo
                GlobalServerCalls.GetLocationRecord(_SiteRecords)
            End If

            ' With no records, the table ends up holding only the blank row and the default site.
            If _SiteRecords.Records Is Nothing = False Then
                For intCount As Integer = 0 To UBound(_SiteRecords.Records)
                    ' The level holds a single value, so at most one of the three blocks adds a
                    ' given record.
                    If siteUserSecurity = "A" Then
                        dr = dt.NewRow

                        dr("No") = _SiteRecords.Records(intCount).No
                        dr("Name") = _SiteRecords.Records(intCount).Name
                        dr("Description") = _SiteRecords.Records(intCount).Description
                        dr("Display") = _SiteRecords.Records(intCount).Display

                        dt.Rows.Add(dr)
                    End If

                    If siteUserSecurity = "U" Then
                        If _USERSEC_PXSITE.ValidSite(_SiteRecords.Records(intCount).No) = True Then
                            dr = dt.NewRow

                            dr("No") = _SiteRecords.Records(intCount).No
                            dr("Name") = _SiteRecords.Records(intCount).Name
                            dr("Description") = _SiteRecords.Records(intCount).Description
                            dr("Display") = _SiteRecords.Records(intCount).Display

                            dt.Rows.Add(dr)
                        End If
                    End If

                    If siteUserSecurity = "L" Then
                        If _SiteRecords.Records(intCount).No = UserSite Then
                            dr = dt.NewRow

                            dr("No") = _SiteRecords.Records(intCount).No
                            dr("Name") = _SiteRecords.Records(intCount).Name
                            dr("Description") = _SiteRecords.Records(intCount).Description
                            dr("Display") = _SiteRecords.Records(intCount).Display

                            dt.Rows.Add(dr)
                        End If
                    End If
                Next intCount
            End If

            ' The default site is added only when no record supplied "0000". For example, an "L"
            ' user whose site is 0105 sees the blank row, 0105, and 0000 Default Site.
            If _dtSite.Rows.Find("0000") Is Nothing = True Then
                dr = dt.NewRow
                dr("No") = "0000"
                dr("Name") = "Default Site"
                dr("Description") = "0000 - Default Site"
                dr("Display") = "Default Site (0000)"

                dt.Rows.Add(dr)
            End If

            ' Only the local reference is dropped; _dtSite still holds the filled table.
            dt = Nothing

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Shows CurrentReq on the form after the site checks pass. It runs the four refusal checks in
    ''' order, and the first failing check ends the load with the form cleared.
    ''' </summary>
    Private Sub DisplayData()
        Dim purchaseReq As Requisition

        ' The form stays disabled while loading and is re-enabled on each exit path shown below.
        Me.Enabled = False
        ClearScreen()
        grdMain.ClearGrid()
        ' Reset so that a refusal of the previously shown requisition does not carry over to this
        ' one.
        _booREQBlockedBySite = False
        ' Nothing filled in so far (designer, drop-downs, clearing) is the user's: a refused
        ' requisition below leaves the form read-only with nothing to save.
        _IsDirty = False

        ' Set at the end of a previous load that had to add a placeholder routing group. The
        ' groups are reloaded so that the placeholder does not stay in the list.
        If _booNeedToReloadRouting = True Then
            LoadRoutingGroups()
        End If

        With CurrentReq

            ' Each refusal follows the same steps: message, block flag, field states, status
            ' strips, empty status text, re-enable, then exit with the cleared screen.
            If .IsVoidedRequisition Then
                MsgBox("This requisition has been voided.", MsgBoxStyle.OkOnly, _ScreenTitle)
                _booREQBlockedBySite = True
                EnableDisableFields()
                Call setUpStatusStrips()
                DisplayStatus("")
                Me.Enabled = True
                Exit Sub
            End If

            ' Logon-site users may only view requisitions from their own site.
            If _USERSEC_GUIPURCH.LogonSiteUser Then
                If UserSite <> .Site Then
                    MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, _ScreenTitle)
                    _booREQBlockedBySite = True
                    EnableDisableFields()
                    Call setUpStatusStrips()
                    DisplayStatus("")
                    Me.Enabled = True
                    Exit Sub
                End If
            End If

            ' Remote entry users with no filled site table and no override are limited to their
            ' own site, matching level "L" in BuildDatatableForSite.
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                If Not _USERSEC_PXSITE.SiteTableFilled Then
                    If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                        If UserSite <> .Site Then
                            MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, _ScreenTitle)
                            _booREQBlockedBySite = True
                            EnableDisableFields()
                            Call setUpStatusStrips()
                            DisplayStatus("")
                            Me.Enabled = True
                            Exit Sub
                        End If
                    End If

                End If
            End If

            ' With a filled site table, the site must pass ValidSite unless the user is a remote
            ' entry user with the override, matching levels "U" and "A".
            If _USERSEC_PXSITE.SiteTableFilled Then
                If Not _USERSEC_PXSITE.ValidSite(.Site) Then
                    If _USERSEC_GUIPURCH.RemoteEntryUser Then
                        If _USERSEC_PXENCD.RemoteSiteOverride = True Then
                            '::Do nothing
                        Else
                            _booREQBlockedBySite = True
                            MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, _ScreenTitle)
                            EnableDisableFields()
                            Call setUpStatusStrips()
                            DisplayStatus("")
                            Me.Enabled = True
                            Exit Sub
                        End If
                    Else
                        MsgBox("You are not authorized to view Requisitions from this site.", MsgBoxStyle.OkOnly, _ScreenTitle)
                        _booREQBlockedBySite = True
                        EnableDisableFields()
                        Call setUpStatusStrips()
                        DisplayStatus("")
                        Me.Enabled = True
                        Exit Sub
                    End If
                End If
            End If

            ' Stays set while the controls are filled and is cleared only after the grid has been
            ' loaded.
            _booLoadingNewReq = True

            purchaseReq = CurrentReq

            txtControl.Text = purchaseReq.Control
            txtReqNum.Text = purchaseReq.ReqNumber
            ' The new requisition number starts out equal to the existing one.
            txtNewReqNum.Text = purchaseReq.ReqNumber
            txtPONumber.Text = purchaseReq.PONumber
            cboConfirm.SelectedValue = purchaseReq.ConfirmingMessage
            txtDescription.Text = purchaseReq.BoardDescription
            cboShipLoc.SelectedValue = purchaseReq.ShippingAddress
            txtShipping.Text = purchaseReq.ShippingAddress
            ' A blank print date shows as "N/A".
            If purchaseReq.DatePrinted.Trim = "" Then
                tslPrinted.Text = "Date Printed: N/A"
            Else
                tslPrinted.Text = "Date Printed: " & purchaseReq.DatePrinted
            End If

            ' The site combo is set only when a site is required, but the site text box always
            ' receives the site.
            If _USERSEC_PXENCM.SiteRequired Then
                cboSite.SelectedValue = purchaseReq.Site
            End If
            txtSite.Text = purchaseReq.Site
            txtStores.Text = purchaseReq.StoresNumber
            txtSubmittedBy.Text = purchaseReq.SubmittedBy
            cboReleased.SelectedValue = purchaseReq.ReleasedFlag
            SetDateControl(dtpDelDate, purchaseReq.DeliveryDate)
            cboBuyer.SelectedValue = purchaseReq.Buyer
            txtBuyer.Text = purchaseReq.Buyer
            txtVendor.Text = purchaseReq.Vendor
            ' The vendor on file is the value txtVendor_Validated compares with: a close validates
            ' every box (Mono), also one never entered, which would reload the addresses.
            _VendorFieldValue = txtVendor.Text

            ' VendorAddresses reads the vendor record into _Vendor, so it must run before ShipPct
            ' is read from _Vendor below.
            Call VendorAddresses()
            GetAdditionalAddress()

            txtShipPercent.Text = ""
            If Not IsNothing(_Vendor.ShipPct) Then
                txtShipPercent.Text = _Vendor.ShipPct
            End If

            SelectVendorAddressNumber(purchaseReq.VendorAddrNumber.Trim)

            SetDateControl(dtpRemoteDate, purchaseReq.RemoteDate)

            txtTax.Text = purchaseReq.Tax
            txtDiscount.Text = purchaseReq.Discount

            txtWarehouse.Text = purchaseReq.Warehouse(False)

            If purchaseReq.DatePaid.Trim = "" Then
                tslDatePaid.Text = "Date Paid: N/A"
            Else
                tslDatePaid.Text = "Date Paid: " & purchaseReq.DatePaid
            End If
            ' A blank change order or "00" both show as "N/A". For example, "03" shows as "Change
            ' Order: 03".
            If purchaseReq.ChangeOrder.Trim = "" Or purchaseReq.ChangeOrder = "00" Then
                tslChangeOrder.Text = "Change Order: N/A"
            Else
                tslChangeOrder.Text = "Change Order: " & purchaseReq.ChangeOrder
            End If

            cboPOType.SelectedValue = purchaseReq.POType
            txtPOType.Text = purchaseReq.POType.Trim
            cboCommodity.SelectedValue = purchaseReq.Commodity
            txtTerms.Text = purchaseReq.Terms
            txtFOB.Text = purchaseReq.FOB

            Try

                ' See if there is a need to reload the routing list, ...
                Dim searchString As String = "Group = '" & purchaseReq.RoutingGroup & "'"
                ' The view filters _dtRouting on the requisition's group. Any error in this block
                ' is ignored, and the combo is still set at the end.
                Dim dv As New DataView(_dtRouting, searchString, "Group", DataViewRowState.CurrentRows)

                ' When the group is not listed, a row with blank district and user is added so
                ' that SelectedValue can match it. The flag makes the next load reload the routing
                ' groups.
                If dv.Count = 0 Then
                    Dim dt As DataTable = _dtRouting
                    Dim dr As DataRow

                    dr = dt.NewRow
                    dr("District") = ""
                    dr("User") = ""
                    dr("Group") = CurrentReq.RoutingGroup
                    dt.Rows.Add(dr)

                    _booNeedToReloadRouting = True
                End If

            Catch ex As Exception
            End Try

            cboRouting.SelectedValue = purchaseReq.RoutingGroup

            SetDateControl(dtpMiscDate, purchaseReq.MiscDate)

            txtMisc.Text = purchaseReq.MiscText

            cboBeg1.SelectedValue = purchaseReq.BegMessage1
            cboBeg2.SelectedValue = purchaseReq.BegMessage2
            cboBeg3.SelectedValue = purchaseReq.BegMessage3
            cboBeg4.SelectedValue = purchaseReq.BegMessage4
            cboBeg5.SelectedValue = purchaseReq.BegMessage5
            cboEnd1.SelectedValue = purchaseReq.EndMessage1
            cboEnd2.SelectedValue = purchaseReq.EndMessage2
            cboEnd3.SelectedValue = purchaseReq.EndMessage3
            cboEnd4.SelectedValue = purchaseReq.EndMessage4
            cboEnd5.SelectedValue = purchaseReq.EndMessage5

            txtProg.Text = purchaseReq.MiscProgram
            txtRoom.Text = purchaseReq.MiscRoom

        End With

        ' Prepares internalAcctControl, which is used only to format each account class before it
        ' goes into the grid.
        SetUpAccountDataEntry(internalAcctControl, CurrentDistRecord)

        ' Only POCOPY mode reads _POCopyData; every other mode reads _POUNCopyData. For row index
        ' n, column 0 gets "n+1.", so index 2 shows "3.". Column 1 gets the account class
        ' reformatted through ClipText and Text. An empty Records array adds no rows.
        If _CallingMode = CallingMode.POCOPY Then
            For intCount As Integer = 0 To _POCopyData.Records.Length - 1

                grdMain.AddRow()
                internalAcctControl.ClipText = _POCopyData.Records(intCount).AcctClass
                grdMain.SetCellValue(0, intCount, (CType(intCount + 1, String) & "."))
                grdMain.SetCellValue(1, intCount, internalAcctControl.Text)
                grdMain.SetCellValue(2, intCount, _POCopyData.Records(intCount).EncumberdAmount)
                grdMain.SetCellValue(3, intCount, _POCopyData.Records(intCount).CurrentBalance)

            Next
        Else
            For intCount As Integer = 0 To _POUNCopyData.Records.Length - 1

                ' The same fill as above, calling the grid through the TELTANORGridNET type.
                CType(grdMain, TELTANORGridNET).AddRow()
                internalAcctControl.ClipText = _POUNCopyData.Records(intCount).AcctClass
                CType(grdMain, TELTANORGridNET).SetCellValue(0, intCount, CType(intCount + 1, String) & ".")
                CType(grdMain, TELTANORGridNET).SetCellValue(1, intCount, internalAcctControl.Text)
                CType(grdMain, TELTANORGridNET).SetCellValue(2, intCount, _POUNCopyData.Records(intCount).EncumberdAmount)
                CType(grdMain, TELTANORGridNET).SetCellValue(3, intCount, _POUNCopyData.Records(intCount).CurrentBalance)

            Next
        End If

        ' Cleared again after filling, so the values just loaded count as unchanged.
        _IsDirty = False
        _booWarningGiven = False
        _booLoadingNewReq = False

        tslAudit.Text = CurrentReq.AuditInfo

        Call EnableDisableFields()
        Call setUpStatusStrips()
        DisplayStatus("")

        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Resets the address boxes and every recognised input control directly inside grpMain, then
    ''' resets the message combos.
    ''' </summary>
    Private Sub ClearScreen()

        cboAddressNum.Clear()
        ' After clearing, the address number combo holds the single "00 - Default" entry.
        cboAddressNum.AddItem("00 - Default", "00")
        txtVenAddress.Clear()
        txtRemitAddress.Clear()
        txtAltAddress.Clear()
        txtBrowseAddress.Clear()
        txtAddNum.Clear()

        ' Only direct children of grpMain are visited. The check uses exact type equality, so
        ' subclasses of these control types are left untouched.
        For Each _Ctrl As Control In grpMain.Controls
            If _Ctrl.GetType Is GetType(TELTANORCheckBox) Then
                DirectCast(_Ctrl, TELTANORCheckBox).Checked = False
            ElseIf _Ctrl.GetType Is GetType(TELTANORComboBox) Then
                ' Setting SelectedIndex to 0 throws on an empty combo; that error is ignored so
                ' the loop continues.
                Try
                    DirectCast(_Ctrl, TELTANORComboBox).SelectedIndex = 0
                Catch ex As Exception
                End Try
            ElseIf _Ctrl.GetType Is GetType(TELTANORDateTimePicker2) Then
                DirectCast(_Ctrl, TELTANORDateTimePicker2).ClearDate()
            ElseIf _Ctrl.GetType Is GetType(TELTANORTextBox) Then
                DirectCast(_Ctrl, TELTANORTextBox).Clear()
            ElseIf _Ctrl.GetType Is GetType(MaskedTextBox) Then
                DirectCast(_Ctrl, MaskedTextBox).Clear()
            ElseIf _Ctrl.GetType Is GetType(TELTANORMoneyTextBoxControl) Then
                DirectCast(_Ctrl, TELTANORMoneyTextBoxControl).Clear()
            End If
        Next

        ' Each message combo has its own Try, so an empty one does not stop the others from being
        ' reset.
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
    ''' <summary>
    ''' Fills the vendor address box and the remit address box from _Vendor after refreshing it.
    ''' </summary>
    Private Sub VendorAddresses()
        Dim str As String

        ' Must read vendor record for every sit ...
        VendorRecord()

        ' In case of empty vendor record ...
        If _Vendor.No Is Nothing Then
            ' Without a vendor number, both address boxes are blanked and nothing else is read.
            txtVenAddress.Text = ""
            txtRemitAddress.Text = ""
            Exit Sub
        End If

        With _Vendor
            ' The layout is the name, then Addr1, then Addr2 and Addr3 only when non-blank, then
            ' "City, State  Zip". For example: "ACME", "1 Main St", "Springfield, IL  62701".
            str = .Name
            str &= ControlChars.NewLine & .Addr1
            If .Addr2.Trim <> "" Then str &= ControlChars.NewLine & .Addr2
            If .Addr3.Trim <> "" Then str &= ControlChars.NewLine & .Addr3
            str &= ControlChars.NewLine & .City.Trim
            str &= ", " & .State.Trim
            str &= "  " & .Zip
            txtVenAddress.Text = str

            ' When every remit field except the zip is blank, the remit box repeats the vendor
            ' address.
            If .Rname.Trim = "" And .Raddr1.Trim = "" And _
               .Raddr2.Trim = "" And .Raddr3.Trim = "" And _
               .Rcity.Trim = "" And .Rstate.Trim = "" Then

                str = .Name
                str &= ControlChars.NewLine & .Addr1
                If .Addr2.Trim <> "" Then str &= ControlChars.NewLine & .Addr2
                If .Addr3.Trim <> "" Then str &= ControlChars.NewLine & .Addr3
                str &= ControlChars.NewLine & .City.Trim
                str &= ", " & .State.Trim
                str &= "  " & .Zip
                txtRemitAddress.Text = str

            Else

                ' Otherwise the remit box uses the R fields in the same layout, including Rzip.
                str = .Rname
                str &= ControlChars.NewLine & .Raddr1
                If .Raddr2.Trim <> "" Then str &= ControlChars.NewLine & .Raddr2
                If .Raddr3.Trim <> "" Then str &= ControlChars.NewLine & .Raddr3
                str &= ControlChars.NewLine & .Rcity.Trim
                str &= ", " & .Rstate.Trim
                str &= "  " & .Rzip
                txtRemitAddress.Text = str

            End If

        End With

    End Sub

End Class
