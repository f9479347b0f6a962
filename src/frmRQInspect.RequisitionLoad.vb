' Loads one requisition into the inspection form and builds the lists the form depends on.
' BuildDatatableForSite fills _dtSite with the sites the user may pick. It chooses between all
' sites, the user's permitted sites, or only the logon site, based on the user's security flags.
' GetRequisition fetches the requisition selected on the owning frmMain and refuses it if it is
' voided or outside the user's site rights. Otherwise it copies the fields into the controls while
' _booLoadingNewReq is set, fills the account grid, and refreshes notes, attachments, PDF menus
' and status strips. Each method catches its errors and drops them without a message.
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

    'THIS PROPERTY IS USED TO STORE CURRENT ROUTING RECORDS ONCE A REQUISITION IS USED
    'THIS DATA WILL THEN BE SEND TO THE ROUTING PICK RECORD

    'THIS PROPERTY IS USED TO STORE CURRENT VENDOR INFORMATION WHEN THE REQUISITION IS FIRST READ

    'THIS PROPERTY WIL BE USED TO SIGNAL WHEN A NEW RECORD IS BEING LOADED
    '(STOPS VALID ENTRY FROM RUNNING THOUGH CHANGED EVENTS ON THE SCREEN)

    'THIS PROPERTY WILL TRUE WHEN THE DATA IN THE FIELDS ON SCREEN HAVE CHANGED, NOT SAVED BY THE USER

    'THIS PROPERTY SHOULD BE USED TO SIGNAL WHETHER OR NOT ANY NOTE WAS FOUND IN THE NOTES FILE

    'THIS PROPERTY WILL BE USED TO HOLD THE OPEN ATTACHMENT QUICKVIEWER FORM

#Region "Form Functions"
    ''' <summary>
    ''' Fills _dtSite with site choices: a blank row first, then the district's location records
    ''' filtered by a mode, then a 0000 default site if that row is not already there. Mode A adds
    ''' every record, U adds only those _USERSEC_PXSITE.ValidSite accepts, and L adds only the
    ''' record whose No equals UserSite.
    ''' </summary>
    Private Sub BuildDatatableForSite()
        Try
            Dim strSiteMode As String = "A"

            ' With a filled site table, a remote entry user gets A with override and U without,
            ' and a non-remote user gets U. With an empty table, a remote user gets A with
            ' override and L without, and a non-remote user gets A. Example: empty table, not
            ' remote, so A and every site is listed.
            If _USERSEC_PXSITE.SiteTableFilled Then
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    If _USERSEC_PXENCD.RemoteSiteOverride Then
                        strSiteMode = "A"
                    Else
                        strSiteMode = "U"
                    End If
                Else
                    strSiteMode = "U"
                End If
            Else
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    If _USERSEC_PXENCD.RemoteSiteOverride Then
                        strSiteMode = "A"
                    Else
                        strSiteMode = "L"
                    End If
                Else
                    strSiteMode = "A"
                End If
            End If

            ' Logon-site users are limited to their own site, whatever the branches above chose.
            If _USERSEC_GUIPURCH.LogonSiteUser Then
                strSiteMode = "L"
            End If

            With _dtSite
                .Clear()
                ' Columns and the key are created only on the first call; later calls Clear the
                ' rows and reuse the schema, as tracked by _dtSiteColumnAdded.
                If _dtSiteColumnAdded = False Then
                    .Columns.Add("No", System.Type.GetType("System.String"))
                    .Columns.Add("Name", System.Type.GetType("System.String"))
                    .Columns.Add("Description", System.Type.GetType("System.String"))
                    .Columns.Add("Display", System.Type.GetType("System.String"))


                    ' The key on No lets Rows.Find look up 0000 below. A second row with the same
                    ' No raises an exception, which the empty Catch swallows, leaving only the
                    ' rows added so far.
                    .PrimaryKey = New DataColumn() {.Columns("No")}
                    _dtSiteColumnAdded = True
                End If

                ' The blank row gives the site list an empty first choice.
                Dim rwNew As DataRow = .NewRow
                rwNew("No") = ""
                rwNew("Name") = ""
                rwNew("Description") = ""
                rwNew("Display") = ""

                .Rows.Add(rwNew)

                ' Location records are fetched again only when the cached district differs from
                ' UserDiNo, so repeat calls for the same district reuse _SiteRecords.
                If _SiteRecords.CurrentDist <> UserDiNo Then
                    _SiteRecords.District = UserDiNo

                    GlobalServerCalls.GetLocationRecord(_SiteRecords)
                End If

                ' When no records came back, the loop is skipped and only the blank and default
                ' rows remain.
                If Not _SiteRecords.Records Is Nothing Then
                    Dim L_iIndex As Integer

                    For L_iIndex = 0 To UBound(_SiteRecords.Records)
                        If strSiteMode = "A" Then
                            rwNew = .NewRow()
                            rwNew("No") = _SiteRecords.Records(L_iIndex).No
                            rwNew("Name") = _SiteRecords.Records(L_iIndex).Name
                            rwNew("Description") = _SiteRecords.Records(L_iIndex).Description
                            rwNew("Display") = _SiteRecords.Records(L_iIndex).Display

                            .Rows.Add(rwNew)
                        End If

                        If strSiteMode = "U" Then
                            If _USERSEC_PXSITE.ValidSite(_SiteRecords.Records(L_iIndex).No) Then
                                rwNew = .NewRow()
                                rwNew("No") = _SiteRecords.Records(L_iIndex).No
                                rwNew("Name") = _SiteRecords.Records(L_iIndex).Name
                                rwNew("Description") = _SiteRecords.Records(L_iIndex).Description
                                rwNew("Display") = _SiteRecords.Records(L_iIndex).Display

                                .Rows.Add(rwNew)
                            End If
                        End If

                        If strSiteMode = "L" Then
                            If _SiteRecords.Records(L_iIndex).No = UserSite Then
                                rwNew = .NewRow()
                                rwNew("No") = _SiteRecords.Records(L_iIndex).No
                                rwNew("Name") = _SiteRecords.Records(L_iIndex).Name
                                rwNew("Description") = _SiteRecords.Records(L_iIndex).Description
                                rwNew("Display") = _SiteRecords.Records(L_iIndex).Display

                                .Rows.Add(rwNew)
                            End If
                        End If
                    Next L_iIndex
                End If

                ' The default site is added only when the records did not already contain 0000,
                ' which avoids a duplicate key.
                If _dtSite.Rows.Find("0000") Is Nothing Then
                    rwNew = .NewRow()
                    rwNew("No") = "0000"
                    rwNew("Name") = "Default Site"
                    rwNew("Description") = "0000 - Default Site"
                    rwNew("Display") = "Default Site (0000)"


                    .Rows.Add(rwNew)
                End If
            End With


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the selected requisition into the form; every normal exit path re-enables the form.
    ''' The order matters: the record is fetched, site access is checked, and then the fields are
    ''' filled under _booLoadingNewReq. The dirty flags are reset only after the fill, so the
    ''' assignments leave the form marked unchanged.
    ''' </summary>
    Private Sub GetRequisition()
        Dim dtPickRecord As DataTable
        Dim I As Integer
        Dim rw As DataRow
        Try

        'set form as disabled..
        Me.Enabled = False

        Call ClearScreen()
        grdMain.ClearGrid()
        ' Cleared on each load; only a voided or refused requisition sets it back to True before
        ' EnableDisableFields runs.
        _booREQBlockedBySite = False
        ' Set when an earlier load added a placeholder routing group, so the routing list is
        ' rebuilt before this load uses it.
        If _booNeedToReloadRouting Then
            LoadRoutingGroups()
        End If

        DisplayStatus("Query sent waiting for server..")
        ' In requisition layout, the district, year, requisition and PO come from the owner's grid
        ' selection; the owner must be a frmMain or the cast fails.
        If DirectCast(Me.Owner, frmMain).MainMode = frmMain.LayoutMode.Requisition Then
            CurrentReq.RequisitionRecord(DirectCast(Me.Owner, frmMain).ReqSelectedDist, DirectCast(Me.Owner, frmMain).ReqSelectedFY, DirectCast(Me.Owner, frmMain).ReqGridSelectedReq, DirectCast(Me.Owner, frmMain).ReqGridSelectedPO)
        Else
            ' In queue mode the user's own district and the year the queue shows are used, and
            ' "000000" stands for no PO. GetPDFFiles treats the same value as no PO.
            CurrentReq.RequisitionRecord(UserDiNo, DirectCast(Me.Owner, frmMain).QueueCurrentYear, DirectCast(Me.Owner, frmMain).QueueSelectedReq, "000000")
        End If

        'display message
        DisplayStatus("Loading Data..")

        ' A voided requisition is not shown: the block flag is set before EnableDisableFields and
        ' setUpStatusStrips run, and the method exits before any field is filled.
        If CurrentReq.IsVoidedRequisition Then
            MsgBox("This requisition has been voided.", , "Requisition Entry")

            _booREQBlockedBySite = True

            EnableDisableFields()
            setUpStatusStrips()

            'clear status line
            DisplayStatus("")
            Me.Enabled = True
            Exit Sub
        End If

        ' Site checks apply to everyone except routing superusers. Each refusal follows the voided
        ' path: message, block flag, field and strip refresh, status cleared, form re-enabled,
        ' then exit.
        If booRoutingSuperuser = False Then
            If _USERSEC_GUIPURCH.LogonSiteUser Then
                If UserSite <> CurrentReq.Site Then
                    MsgBox("You are not authorized to view Requisitions from this site.", , "Requisition Entry")

                    _booREQBlockedBySite = True

                    EnableDisableFields()
                    setUpStatusStrips()

                    'clear status line
                    DisplayStatus("")
                    Me.Enabled = True
                    Exit Sub
                End If
            End If

            ' Remote entry users with no site table and no override may only open requisitions
            ' from UserSite.
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                If _USERSEC_PXSITE.SiteTableFilled = False Then
                    If _USERSEC_PXENCD.RemoteSiteOverride = False Then
                        If UserSite <> CurrentReq.Site Then
                            MsgBox("You are not authorized to view Requisitions from this site.", , "Requisition Entry")

                            _booREQBlockedBySite = True

                            EnableDisableFields()
                            setUpStatusStrips()

                            'clear status line
                            DisplayStatus("")
                            Me.Enabled = True
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' With a site table and no override, a requisition whose site fails ValidSite is
            ' refused on both branches, for remote and non-remote users alike.
            If _USERSEC_PXSITE.SiteTableFilled Then
                If _USERSEC_PXENCD.RemoteSiteOverride = False Then
                    If _USERSEC_PXSITE.ValidSite(CurrentReq.Site) = False Then
                        If _USERSEC_GUIPURCH.RemoteEntryUser Then
                            If _USERSEC_PXENCD.RemoteSiteOverride = False Then
                                _booREQBlockedBySite = True

                                MsgBox("You are not authorized to view Requisitions from this site.", , "Requisition Entry")

                                EnableDisableFields()
                                setUpStatusStrips()

                                'clear status line
                                DisplayStatus("")
                                Me.Enabled = True
                                Exit Sub
                            End If
                        Else
                            MsgBox("You are not authorized to view Requisitions from this site.", , "Requisition Entry")

                            _booREQBlockedBySite = True

                            EnableDisableFields()
                            setUpStatusStrips()

                            'clear status line
                            DisplayStatus("")
                            Me.Enabled = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        _booLoadingNewReq = True

        With CurrentReq
            txtControl.Text = .Control
            txtReqNum.Text = .ReqNumber
            txtPONumber.Text = .PONumber

            cboConfirm.SelectedValue = .ConfirmingMessage
            txtDescription.Text = .BoardDescription
            cboShipLoc.SelectedValue = .ShippingAddress
            txtShipping.Text = .ShippingAddress
            ' DatePrinted is read with Trim and no null check, so it must not be Nothing here.
            If .DatePrinted.Trim = "" Then
                tslPrinted.Text = "Date Printed: N/A"
            Else
                tslPrinted.Text = "Date Printed: " & .DatePrinted
            End If

            txtSite.Text = .Site
            ' Any exception from selecting the site is ignored so the load continues; txtSite
            ' already holds the value.
            Try
                cboSite.SelectedValue = .Site
            Catch ex As Exception

            End Try
            txtStores.Text = .StoresNumber
            txtSubmittedBy.Text = .SubmittedBy
            ' Null string fields are replaced with empty strings on CurrentReq itself, so later
            ' Trim calls and selections on them do not fail.
            If IsNothing(.ReleasedFlag) Then
                .ReleasedFlag = ""
            End If
            cboReleased.SelectedValue = .ReleasedFlag
            SetDateControl(dtpDelDate, .DeliveryDate)

            If IsNothing(.Buyer) Then .Buyer = ""
            cboBuyer.SelectedValue = .Buyer
            txtBuyer.Text = .Buyer


            If IsNothing(.Vendor) Then .Vendor = ""
            txtVendor.Text = .Vendor

            ' _SurpressVendorError is True only while the vendor lookups and the address selection
            ' run, and it is cleared before the rest of the load.
            _SurpressVendorError = True
            Call VendorAddresses()
            GetAdditionalAddress()
            GetVendorconflicts()

            Try
                SelectByListItemTag(Me.cboAddressNum, .VendorAddrNumber)
            Catch ex As Exception

            End Try

            _SurpressVendorError = False

            'SET SHIP PERCENTAGE TEXTBOX
            txtShipPercent.Text = ""
            ' txtShipPercent is blanked first, so a vendor with no ShipPct does not keep the
            ' previous requisition's value.
            If Not IsNothing(_Vendor.ShipPct) Then
                txtShipPercent.Text = _Vendor.ShipPct
            End If

            If IsNothing(.VendorAddrNumber) Then .VendorAddrNumber = ""
            Call SelectVendorAddressNumber(.VendorAddrNumber.Trim)

            SetDateControl(dtpRemoteDate, .RemoteDate)

            txtTax.Text = .Tax
            txtDiscount.Text = .Discount

            txtWarehouse.Text = .Warehouse
            Try
                cboWarehouse.SelectedValue = .Warehouse
            Catch ex As Exception

            End Try
            If .DatePaid.Trim = "" Then
                tslDatePaid.Text = "Date Paid: N/A"
            Else
                tslDatePaid.Text = "Date Paid: " & .DatePaid
            End If

            tslChangeOrder.Text = "Change Order: " & .DisplayChangeOrder

            If IsNothing(.POType) Then .POType = ""
            cboPOType.SelectedValue = .POType
            txtPOType.Text = .POType.Trim

            If IsNothing(.Commodity) Then .Commodity = ""
            cboCommodity.SelectedValue = .Commodity

            If IsNothing(.Terms) Then .Terms = ""
            txtTerms.Text = .Terms

            If IsNothing(.FOB) Then .FOB = ""
            txtFOB.Text = .FOB

            'same for routing selection

            Try
                ' If the requisition's routing group is not in _dtRouting, a placeholder row with
                ' blank District and User is added so cboRouting can still select it. The reload
                ' flag makes the next load rebuild the routing list.
                Dim sortR = New DataView(_dtRouting, "Group = '" & CurrentReq.RoutingGroup & "'", "Group", DataViewRowState.CurrentRows)

                If sortR.Count = 0 Then
                    With _dtRouting
                        rw = .NewRow()
                        rw("District") = ""
                        rw("User") = ""
                        rw("Group") = CurrentReq.RoutingGroup

                        .Rows.Add(rw)
                    End With

                    _booNeedToReloadRouting = True

                End If
            Catch ex As Exception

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




            dtPickRecord = Nothing
            dtPickRecord = New DataTable

            dtPickRecord = .AccountClassDataTable
            If Not IsNothing(dtPickRecord) Then
                ' Adds one grid row per account class row. Column 0 holds a 1-based line label, so
                ' the third row gets "3.", and column 1 holds a fixed L. The remaining columns
                ' hold account, percent and budget balance. A Nothing table leaves the grid empty.
                For I = 0 To dtPickRecord.Rows.Count - 1

                    grdMain.AddRow()
                    grdMain.SetCellValue(0, I, I + 1 & ".")
                    grdMain.SetCellValue(1, I, "L")
                    grdMain.SetCellValue(2, I, dtPickRecord.Rows(I).Item("Account"))

                    grdMain.SetCellValue(3, I, dtPickRecord.Rows(I).Item("Percent"))
                    grdMain.SetCellValue(4, I, dtPickRecord.Rows(I).Item("Budget Balance"))

                Next I

            End If
        End With 'CurrentReq

        ' Growing and shrinking the width by one pixel leaves the size unchanged but raises a
        ' resize, so the grid lays out again after the rows are added.
        grdMain.Width += 1
        grdMain.Width -= 1

        ' These resets come after the fill, so control change events raised while loading do not
        ' leave the form marked as changed.
        _IsDirty = False
        _booWarningGiven = False
        _booLoadingNewReq = False


        tslAudit.Text = CurrentReq.AuditInfo

        CheckForNotes()

        ' The three note flags are read right after CheckForNotes. Each note menu is bold when its
        ' kind of note exists, and tsbNotes is bold when any of the three does.
        If _booPONotesExist = True Then
            Me.MnuPONote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            Me.MnuPONote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If

        If _booRQNotesExist = True Then
            Me.MnuRQNote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            Me.MnuRQNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If
        If _booPMNotesExist = True Then
            Me.MnuPMNote.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            Me.MnuPMNote.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If

        If (_booPONotesExist = True) Or (_booRQNotesExist = True) Or (_booPMNotesExist = True) Then
            Me.tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            Me.tsbNotes.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If


        ' Quick-viewer attachment data is preloaded only for a QDBI server type, while
        ' GetAttachments runs whenever attachments are enabled.
        If _USERSEC_ATTACH.AttachmentsEnabled Then
            If _MySocketProxy.ServerDataType.Trim() = "QDBI" Then
                With CurrentReq
                    _frmViewFilesQuick.GetAttachmentData(frmViewFilesQuick.FormMode.Requisition, .ReqNumber, .PONumber, .District, .Year)
                End With
            End If

            GetAttachments()
        End If


        ' GetPDFFiles reads CurrentReq's PO number, so it runs after the record is loaded;
        ' EnableDisableFields and the status strips come last so they see the loaded state.
        GetPDFFiles()
        EnableDisableFields()
        Call setUpStatusStrips()

        'clear status line
        DisplayStatus("")

        'turn form back on
        Me.Enabled = True
        Exit Sub
        Catch ex As Exception
        ' Any runtime error in this sub lands here and skips every remaining step, so
        ' nothing after the failing line runs, including Me.Enabled = True.
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the PDF drop-downs on the toolbar button and on the menu item with the same
    ''' entries. Both start disabled and empty, and a blank or 000000 PO leaves them that way. P
    ''' records are listed first, then C records, and either set having records enables both menus.
    ''' </summary>
    Private Sub GetPDFFiles()
        Dim tsbNew As ToolStripItem
        Dim mnuNew As ToolStripItem
        Try

            tsbPDFMenu.Enabled = False
            tsmPDFMenu.Enabled = False

            Me.tsbPDFMenu.DropDownItems.Clear()
            Me.tsmPDFMenu.DropDownItems.Clear()


            If CurrentReq.PONumber.Trim = "" Then
                Exit Sub
            End If

            If CurrentReq.PONumber = "000000" Then
                Exit Sub
            End If

            ' The year goes through GetFourDigitYear before the query, and the results stay in the
            ' form-level P_PDFData after this method returns.
            P_PDFData = New GlobalServerCalls.PDFData
            P_PDFData.District = CurrentReq.District
            P_PDFData.POYear = GetFourDigitYear(CurrentReq.Year)
            P_PDFData.PONumber = CurrentReq.PONumber
            P_PDFData.RecType = "P"
            GlobalServerCalls.GetPDFRecord(P_PDFData)
            If Not IsNothing(P_PDFData.Records) Then
                tsbPDFMenu.Enabled = True
                tsmPDFMenu.Enabled = True

                For I As Integer = 0 To UBound(P_PDFData.Records)
                    ' Item names carry the record type and index: the third P record becomes
                    ' tsbPDFMenu_P2 on the toolbar and tsmPDFMenu_P2 on the menu. All items share
                    ' tsbPDFMenu_Click.
                    Dim strName As String = "tsbPDFMenu_P" & I.ToString


                    tsbNew = Me.tsbPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(P_PDFData, I), Nothing, AddressOf tsbPDFMenu_Click)
                    tsbNew.Name = strName


                    strName = "tsmPDFMenu_P" & I.ToString

                    mnuNew = Me.tsmPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(P_PDFData, I), Nothing, AddressOf tsbPDFMenu_Click)
                    mnuNew.Name = strName

                Next
            End If

            ' The C query runs even when the P query returned nothing, and its results stay in
            ' C_PDFData.
            C_PDFData = New GlobalServerCalls.PDFData
            C_PDFData.District = CurrentReq.District
            C_PDFData.POYear = GetFourDigitYear(CurrentReq.Year)
            C_PDFData.PONumber = CurrentReq.PONumber
            C_PDFData.RecType = "C"
            GlobalServerCalls.GetPDFRecord(C_PDFData)
            ' Enabling the menus again here covers the case where only C records exist.
            If Not IsNothing(C_PDFData.Records) Then
                tsbPDFMenu.Enabled = True
                tsmPDFMenu.Enabled = True


                For I As Integer = 0 To UBound(C_PDFData.Records)
                    Dim strName As String = "tsbPDFMenu_C" & I.ToString

                    tsbNew = Me.tsbPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(C_PDFData, I), Nothing, AddressOf tsbPDFMenu_Click)
                    tsbNew.Name = strName


                    strName = "tsmPDFMenu_C" & I.ToString

                    mnuNew = Me.tsmPDFMenu.DropDownItems.Add(BuildPDFDropdownDescription(C_PDFData, I), Nothing, AddressOf tsbPDFMenu_Click)
                    mnuNew.Name = strName
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region


End Class
