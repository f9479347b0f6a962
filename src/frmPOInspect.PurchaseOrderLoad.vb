' Loads one purchase order into the inspection form and keeps the screen in step with it.
' GetPurchaseOrder is the main path: it disables the form, clears the screen, asks CurrentPO for
' the district, year and PO picked on the owner main form, then fills the header, the vendor and
' remit addresses, the account grid, the ship-to, the status strip, the note fonts, attachments,
' PDF files and the copy and uncopy permissions. DeleteRowFromGrid removes a line from the grid
' alone in add mode. In change mode it deletes the account through CurrentPO and reloads the whole
' PO. Shared flags _booLoadingNewPO, _booDirty, _CanCopyPO and _CanUNCopyPO are set during the
' load, and EnableDisableFields reads the copy flags when it runs again at the end.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmPOInspect
    Inherits System.Windows.Forms.Form

    'Private part

    Private Sub DeleteRowFromGrid()
        ' An empty grid does nothing: no prompt is shown in either mode.
        If grdMain.RowCount >= 1 Then

            ' In add mode the row is only taken out of the grid and no server call is made. Modes
            ' other than add and change fall through and do nothing.
            If Mode = DATA_FORM_MODE.ADD_MODE Then
                Dim Msg As String
                Msg = "Are you sure you want to delete the selected row from the grid?"
                If MsgBox(Msg, MsgBoxStyle.OkCancel, "Purchase Order Encumbering") = MsgBoxResult.Ok Then
                    'select OK
                    Try
                        ' Any exception from the removal is caught and ignored, so the renumbering
                        ' and the total recalculation below still run.
                        grdMain.RemoveRow(grdMain.CurrentRow)
                    Catch ie As InvalidOperationException

                    Catch ex As Exception

                    End Try

                    If grdMain.RowCount > 0 Then
                        'renumber the rows
                        Dim i As Integer = 1
                        For i = 1 To grdMain.RowCount
                            grdMain.SetCellValue(0, i - 1, CStr(i) & ".")
                        Next
                    End If

                    'Recalculate the total PO amount
                    CalculateTotalPOAmount()
                    EnableDisableFields()
                    Exit Sub

                End If
            ElseIf Mode = DATA_FORM_MODE.CHANGE_MODE Then
                Dim strPay As String = ""
                Try
                    ' If the status cell can't be read, strPay stays "" and the deletion goes on
                    ' to the confirmation prompt.
                    strPay = CStr(grdMain.GetCellValue(CStatus, grdMain.GetCurrentRow)).Trim
                Catch ex As Exception

                End Try

                ' P and F are the partial and final payment keys from the status table in
                ' LoadDropDowns. Only these two block the delete; any other status, such as C or
                ' M, is allowed.
                If strPay = "P" Or strPay = "F" Then
                    'Do not delete this row, there is payment activity against it
                    'disallow changes to the grid
                    MsgBox("There is payment activity on this account, cannot delete.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                    Exit Sub
                End If

                'Delete this account from the database
                Dim Msg As String
                Msg = "Are you sure you want to delete the selected account?"
                If MsgBox(Msg, MsgBoxStyle.OkCancel, "Purchase Order Encumbering") = MsgBoxResult.Ok Then
                    Try
                        Dim PodxAtLine As Integer = 0
                        Try
                            ' LoadGrid stores each row's index into CurrentPO.AccountClassInfo in
                            ' this column. So the third loaded row passes 2 to DeleteAccount, not
                            ' the line's PodxAtLine text.
                            PodxAtLine = CInt(grdMain.GetCellValue(CRecordPointer, grdMain.GetCurrentRow))
                        Catch ex As Exception
                            DisplayStatus("Delete Account failed.")
                            Exit Sub
                        End Try


                        ' Nothing happens on False: no reload and no status message. On True the
                        ' reload rebuilds the grid, so record pointers are numbered again from the
                        ' new account array.
                        If CurrentPO.DeleteAccount(PodxAtLine) Then
                            'update the screen to show the deletion
                            GetPurchaseOrder()
                            'send the PO total to the control form to update on the main form
                            'remove $ from the text box value, this amount is a string
                            Dim strPOTotal As String = txtTotalPO.Text.Replace("$", "")
                            ' Owner must be a frmMain; otherwise the cast throws, the Catch below
                            ' reports failure and the success status is never shown.
                            CType(Owner, frmMain).PurchaseOrderUpdateAmount = strPOTotal
                            DisplayStatus("Delete Account successful.")
                        End If
                    Catch ex As Exception
                        DisplayStatus("Delete Account failed.")
                    End Try


                End If

            End If
        End If
    End Sub

    Private Sub LoadSettings()
        'Load this form's settings
        SaveCustomSettings.LoadFormSettings(Me, 833, 766, "")

    End Sub

    Private Sub SaveSettings()
        'Save this form's settings
        SaveCustomSettings.SaveFormSettings(Me, "")
        ' The key "frmPOInspectGrid" must match the one LoadGrid passes to LoadGridSettings, or
        ' the saved column layout will not be restored.
        SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmPOInspectGrid")
    End Sub
    Private Sub LoadDropDowns()

        'Load Approval Status array
        With _dtApprovalStatus
            ' Clear empties the rows but keeps the columns. The Columns.Add calls below would then
            ' meet an existing "Key" column, so this setup can only run once per table instance.
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim row1 As DataRow = .NewRow
            row1.Item("Key") = "Y"
            row1.Item("Description") = "Y - Yes"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "N"
            row1.Item("Description") = "N - No"
            .Rows.Add(row1)

        End With
        With cboStatus
            .Clear()
            ' The table is bound after its rows exist, so index 0 selects "Y - Yes". The Try
            ' absorbs the error raised when the list is empty.
            .DataSource = _dtApprovalStatus
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try

        End With

        'Load PO Type array
        While Not booM_PO_Type
            ' Keeps pumping window messages until booM_PO_Type becomes True somewhere else. Until
            ' then the call stays in this loop, and _dtM_PO_Type is not bound before the flag is
            ' set.
            Application.DoEvents()
        End While
        With cboPOType
            .Clear()
            .DataSource = _dtM_PO_Type
            ' _dtM_PO_Type must have PotType and Description columns for the binding to work.
            .ValueMember = "PotType"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try

        End With

        'Load PO Status dropdown
        With _dtPOStatus
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim row1 As DataRow = .NewRow
            ' The blank first entry with key "" stands for an account line with no status. The
            ' keys here are the codes shown in the grid's status column.
            row1.Item("Key") = ""
            row1.Item("Description") = ""
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "P"
            row1.Item("Description") = "P - Partial payment"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "F"
            row1.Item("Description") = "F - Final payment"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "C"
            row1.Item("Description") = "C - Closed"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "O"
            row1.Item("Description") = "O - Reopened"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "M"
            row1.Item("Description") = "M - Credit memo"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "N"
            row1.Item("Description") = "N - Notation"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "L"
            row1.Item("Description") = "L - Liability"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "R"
            row1.Item("Description") = "R - Roll to next fiscal year as a PO"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "Y"
            row1.Item("Description") = "Y - Reopened and posted immediately"
            .Rows.Add(row1)
            row1 = .NewRow
            row1.Item("Key") = "X"
            row1.Item("Description") = "X - Closed and posted immediately"
            .Rows.Add(row1)

        End With
    End Sub
    Private Sub ClearScreen()

        ' Leaves only the "00" default entry. "00" is also the value GetPurchaseOrder checks
        ' before it shows an alternate address.
        cboAddressNum.Clear()
        cboAddressNum.AddItem("00 - Default", "00")

        txtVenAddress.Clear()
        txtRemitAddress.Clear()
        txtAltAddress.Clear()
        txtBrowseAddress.Clear()
        lnkAttachments.Text = ""

        ' GetType Is compares the exact runtime type. A control derived from one of these classes
        ' matches no branch and is left as it is.
        For Each c As Control In grpMain.Controls
            'clear the associated control
            If c.GetType Is GetType(TELTANORCheckBox) Then
                CType(c, TELTANORCheckBox).Checked = False
            ElseIf c.GetType Is GetType(TELTANORComboBox) Then
                Try
                    ' Errors from setting the index, such as on an empty list, are ignored, so one
                    ' combo cannot stop the loop.
                    CType(c, TELTANORComboBox).SelectedIndex = 0
                Catch ex As Exception

                End Try

            ElseIf c.GetType Is GetType(TELTANORDateTimePicker2) Then
                CType(c, TELTANORDateTimePicker2).ClearDate()
            ElseIf c.GetType Is GetType(TELTANORTextBox) Then
                CType(c, TELTANORTextBox).Clear()
            ElseIf c.GetType Is GetType(MaskedTextBox) Then
                CType(c, MaskedTextBox).Clear()
            End If
        Next

        'Main screen clears, not the grid
        For Each c As Control In grpReq.Controls
            'clear the associated control
            If c.GetType Is GetType(TELTANORCheckBox) Then
                CType(c, TELTANORCheckBox).Checked = False
            ElseIf c.GetType Is GetType(TELTANORComboBox) Then
                Try
                    CType(c, TELTANORComboBox).SelectedIndex = 0
                Catch ex As Exception

                End Try

            ElseIf c.GetType Is GetType(TELTANORDateTimePicker2) Then
                CType(c, TELTANORDateTimePicker2).ClearDate()
            ElseIf c.GetType Is GetType(TELTANORTextBox) Then
                CType(c, TELTANORTextBox).Clear()
            ElseIf c.GetType Is GetType(MaskedTextBox) Then
                CType(c, MaskedTextBox).Clear()
            End If
        Next
    End Sub
    Private Sub GetPurchaseOrder()
        ' The form stays disabled while it loads. The error return, the Catch and the normal end
        ' each set Enabled back to True.
        Me.Enabled = False
        Try
            'reset the screen
            ClearScreen()
            'reset the indicator of notes for this PO
            _booPONotesExist = False
            ' Reset here so note flags from a PO shown earlier can't carry over into the menu
            ' fonts set further down.
            _booRQNotesExist = False
            _booPMNotesExist = False
            'get a purchase order
            DisplayStatus("Query sent waiting for server..")
            Dim strErrorMsg As String() = Nothing
            ' Owner must be a frmMain, since the selected PO is read from its grid. An error is
            ' signalled by a non-empty first element; Nothing or an empty first element counts as
            ' success.
            strErrorMsg = CurrentPO.PurchaseOrderRecord(PODistrict, POYear, CType(Me.Owner, frmMain).POGridSelectedPO)
            ' AndAlso matters: with Nothing returned, strErrorMsg(0) is never evaluated.
            If Not strErrorMsg Is Nothing AndAlso strErrorMsg(0) <> "" Then
                DisplayStatus(strErrorMsg(0))
                'also try on main form's status bar
                _mainForm.DisplayStatus(strErrorMsg(0))
                ' The load stops here; attachments, PDF files and the copy checks below are
                ' skipped. Copy stays off and the cleared screen is not taken as a change.
                _CanCopyPO = False
                _CanUNCopyPO = False
                EnableDisableFields()
                _booDirty = False
                Me.Enabled = True
                Exit Sub
            End If
            DisplayStatus("Loading Data..")
            'enable/disable as needed for the various modes
            EnableDisableFields()
            'indicate this is a load
            _booLoadingNewPO = True
            With CurrentPO
                txtPONumber.Text = .PONumber.Trim
                txtDescription.Text = .Description.Trim
                SetDateControl(dtpPODate, .PODate)
                cboStatus.SelectedValue = .ApprovedFlag
                txtVendor.Text = .Vendor.Trim
                ' The vendor on file is the value txtVendor_Validated compares with: a close validates
                ' every box (Mono), also one never entered, which would reload the addresses.
                _VendorFieldValue = txtVendor.Text
                ' When no vendor record is found, VendorAddresses leaves both the vendor and the
                ' remit address boxes blank.
                VendorAddresses()
                ' load additional addresses for the vendor and display
                ' main address and vendor address num
                ' other tab addresses also if their flags on file are set
                GetAdditionalAddress()

                GetVendorconflicts()

                SelectVendorAddressNumber(.VendorAddrNumber.Trim)

                'select the po Type
                cboPOType.SelectedValue = .Type
                txtPOType.Text = .Type.Trim
                txtDatePaid.Text = .DatePaid

                LoadGrid()
                TabAddresses.SelectedIndex = 0
                ' A non-default address number with extra addresses on file shows the formatted
                ' alternate address and switches to the second tab. Otherwise the first tab stays
                ' selected. The lookup uses the untrimmed VendorAddrNumber, while
                ' SelectVendorAddressNumber above gets the trimmed value.
                If CurrentPO.VendorAddrNumber <> "00" Then
                    If VendorHasAddtlAddresses() Then
                        txtAltAddress.Text = CurrVendorAddtlAddresses.Item(CurrentPO.VendorAddrNumber).FormattedAddress
                        TabAddresses.SelectedIndex = 1

                    End If
                End If
                ' The requisition and ship-to part has its own Try, so a failure here skips only
                ' this block. The audit, dates and notes below still load.
                Try
                    If CurrentPO.HasReqHeader Then
                        With CurrentPO
                            txtReqNum.Text = .HeaderReqNumber
                            txtSubmittedBy.Text = .SubmittedBy
                            txtShipToNum.Text = .ShipAddress

                            ShipAddress(_MySocketProxy)

                            ' A Nothing DsdRefDist is taken to mean there is no ship address, and
                            ' the box says so.
                            If _ShipAddress.DsdRefDist Is Nothing Then

                                txtShipToAddress.Text = "Not on file"
                            Else
                                'format to display on control
                                With _ShipAddress
                                    Dim i As Integer = 0
                                    Dim StrAdd As String = ""
                                    Try
                                        ' Each ship text line is followed by a line break. Lines
                                        ' "A" and "B" give "A", break, "B", break, with a trailing
                                        ' break. If the array is Nothing, UBound throws and the
                                        ' box keeps its current text.
                                        For i = 0 To UBound(.DsdShipText)
                                            StrAdd = StrAdd & .DsdShipText(i) & vbCrLf
                                        Next
                                        txtShipToAddress.Text = StrAdd
                                    Catch ex As Exception

                                    End Try

                                End With
                            End If
                        End With

                    End If
                Catch ex As Exception

                End Try

                'Page Two Audit, change order info
                If Mode <> DATA_FORM_MODE.ADD_MODE Then
                    ' Audit text is shown only outside add mode.
                    tslAudit.Text = CurrentPO.AuditInfo
                End If
                ' A blank or all-space paid date shows "N/A"; any other value is shown as stored.
                If CurrentPO.DatePaid.Trim = "" Then
                    tslDatePaid.Text = "Date Paid: N/A"
                Else
                    tslDatePaid.Text = "Date Paid: " & CurrentPO.DatePaid
                End If

                tslChangeOrder.Text = "Change Order: " & CurrentPO.DisplayChangeOrder("")


                If CurrentPO.DatePrinted.Trim = "" Then
                    tslPrinted.Text = "Date Printed: N/A"
                Else
                    tslPrinted.Text = "Date Printed: " & CurrentPO.DatePrinted
                End If

                CheckForNotes()
                ' Each note menu is bold only when its own flag is set. The Notes button below is
                ' bold when any of the three is set.
                If _booPONotesExist = True Then
                    Me.MnuPONote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Else
                    Me.MnuPONote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                End If
                If _booRQNotesExist = True Then
                    Me.MnuRQNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Else
                    Me.MnuRQNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                End If
                If _booPMNotesExist = True Then
                    Me.MnuPMNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Else
                    Me.MnuPMNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                End If
                If _booPONotesExist = True Or _booRQNotesExist = True Or _booPMNotesExist = True Then
                    Me.tsbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Else
                    Me.tsbNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                End If
            End With
        Catch ex As Exception
            ' The failure path skips attachments, PDF files and the copy checks. It clears the
            ' loading flag, turns both copy actions off and re-enables the form.
            DisplayStatus("Loading Data failed.")
            _booLoadingNewPO = False
            _CanCopyPO = False
            _CanUNCopyPO = False
            EnableDisableFields()
            _booDirty = False
            Me.Enabled = True
            Exit Sub
        End Try

        'If attachments are enabled for this system 
        If _USERSEC_ATTACH.AttachmentsEnabled Then
            ' Attachment data is requested only when the server data type, trimmed, is "QDBI".
            ' GetAttachments still runs whenever attachments are enabled.
            If _MySocketProxy.ServerDataType.Trim = "QDBI" Then
                'Purchase order mode
                With CurrentPO
                    _frmViewFilesQuick.GetAttachmentData(frmViewFilesQuick.FormMode.PurchaseOrder, _
                    .ReqNumber, .PONumber, .District, .Year)
                End With

            End If

            GetAttachments()

        End If

        ' PDF files are fetched whether or not attachments are enabled.
        GetPDFFiles()
        _booLoadingNewPO = False

        ' Copy is reset before the permission check, so a PO that fails any step ends with copy
        ' off.
        _CanCopyPO = False

        If UserSecurityManager.USERSEC_POCOPY.CanAccessCopy = True Then
            'we can check on it

            If CurrentPO.ReqNumber = "000000" OrElse CurrentPO.ReqNumber.Trim = "" Then

                _POCopyData = New GlobalServerCalls.POCOPYData
                With _POCopyData
                    .District = CurrentPO.District
                    ' FiscalYear is given getFullYear of the PO year, not the stored year value.
                    .FiscalYear = getFullYear(CurrentPO.Year)
                    .PONumber = CurrentPO.PONumber
                    .CallingMode = GlobalServerCalls.POCOPYData.CopyMode.Validate
                End With
                ' The server call runs in Validate mode, so only its Boolean result decides
                ' whether copy is offered.
                If GlobalServerCalls.CanCopyPO(_POCopyData) Then
                    _CanCopyPO = True
                End If

            End If

        End If

        _CanUNCopyPO = False

        If UserSecurityManager.USERSEC_POCOPY.CanAccessUnCopy = True Then
            If CurrentPO.ReqNumber <> "000000" AndAlso CurrentPO.ReqNumber.Trim <> "" Then

                _POUNCopyData = New GlobalServerCalls.POUNCOPYData
                With _POUNCopyData
                    .District = CurrentPO.District
                    .FiscalYear = getFullYear(CurrentPO.Year)
                    .PONumber = CurrentPO.PONumber
                    .CallingMode = GlobalServerCalls.POUNCOPYData.CopyMode.Validate
                End With
                If GlobalServerCalls.CanUnCopyPO(_POUNCopyData) Then
                    _CanUNCopyPO = True
                End If
            End If

        End If


        ' Runs again so the copy and uncopy flags just worked out are applied to the toolbar and
        ' fields.
        EnableDisableFields()

        ' Cleared last so the values written into the fields during the load don't count as user
        ' edits.
        _booDirty = False
        Me.Enabled = True
    End Sub

    Private Sub VendorAddresses()
        'This gets the vendor record for this PO
        VendorRecord()
        ' A vendor with No = Nothing is treated as not found, and both address boxes are blanked.
        If _Vendor.No Is Nothing Then
            txtVenAddress.Text = ""
            txtRemitAddress.Text = ""
            Exit Sub
        End If

        With _Vendor
            ' Builds lines in this order: Name, Addr1, then Addr2 and Addr3 only if non-blank,
            ' then "City, State  Zip". City "Salem " with State "OR" and Zip "97301" gives "Salem,
            ' OR  97301". Name and Addr1 are always included, even when blank, and Zip is not
            ' trimmed.
            Dim strAddress As String = .Name
            strAddress = strAddress & vbCrLf & .Addr1
            If Not .Addr2.Trim = "" Then
                strAddress = strAddress & vbCrLf & .Addr2
            End If
            If Not .Addr3.Trim = "" Then
                strAddress = strAddress & vbCrLf & .Addr3
            End If
            strAddress = strAddress & vbCrLf & .City.Trim
            strAddress = strAddress & ", " & .State.Trim
            strAddress = strAddress & "  " & .Zip
            txtVenAddress.Text = strAddress

            'Remit to address, maybe the same as the vendor address
            If .Rname.Trim = "" And .Raddr1.Trim = "" And .Raddr2.Trim = "" And .Raddr3.Trim = "" And .Rcity.Trim = "" And .Rstate.Trim = "" Then
                'they're all blank, use the vendor address
                Dim strRAddress As String = .Name
                strRAddress = strRAddress & vbCrLf & .Addr1
                If Not .Addr2.Trim = "" Then
                    strRAddress = strRAddress & vbCrLf & .Addr2
                End If
                If Not .Addr3.Trim = "" Then
                    strRAddress = strRAddress & vbCrLf & .Addr3
                End If
                strRAddress = strRAddress & vbCrLf & .City.Trim
                strRAddress = strRAddress & ", " & .State.Trim
                strRAddress = strRAddress & "  " & .Zip
                txtRemitAddress.Text = strRAddress
            Else
                'remit to different than vendor address
                Dim strRAddress As String = .Rname
                strRAddress = strRAddress & vbCrLf & .Raddr1
                If Not .Raddr2.Trim = "" Then
                    strRAddress = strRAddress & vbCrLf & .Raddr2
                End If
                If Not .Raddr3.Trim = "" Then
                    strRAddress = strRAddress & vbCrLf & .Raddr3
                End If
                strRAddress = strRAddress & vbCrLf & .Rcity.Trim
                strRAddress = strRAddress & ", " & .Rstate.Trim
                strRAddress = strRAddress & "  " & .Rzip
                txtRemitAddress.Text = strRAddress
            End If
        End With
    End Sub
    Private Sub LoadGrid()
        ' The grid is rebuilt from scratch from CurrentPO.AccountClassInfo each time.
        grdMain.ClearGrid()
        Dim myMoneyControl As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
        ' Amounts are shown with two decimals, commas, no dollar sign and with negatives allowed.
        ' An empty amount is not shown as zero.
        myMoneyControl.DisplayZeroWhenEmpty = False
        myMoneyControl.DisplayDollarSign = False
        myMoneyControl.DisplayCommas = True
        myMoneyControl.MoneyPrecision = 2
        myMoneyControl.AllowNegativeNumbers = True

        Dim i As Integer = 0
        ' One grid row is added per array element, so row i matches element i and shows line
        ' number i + 1.
        For i = 0 To UBound(CurrentPO.AccountClassInfo)
            With CurrentPO.AccountClassInfo(i)
                grdMain.AddRow()
                grdMain.SetCellValue(CLineNum, i, CStr(i + 1) & ".")
                ' A line whose PodxAtLine is "0000" still gets a row and a line number, but every
                ' other cell, including the record pointer, is left empty.
                If .PodxAtLine <> "0000" Then
                    ' The raw account class goes through internalAcctControl, so the grid shows
                    ' its formatted text.
                    internalAcctControl.ClipText = .PodxAtAcctclass.Trim
                    grdMain.SetCellValue(CAccount, i, internalAcctControl.FormattedText)
                    grdMain.SetCellValue(CAccountLookup, i, "L")
                    myMoneyControl.Text = CStr(.PodxAtAmt)
                    grdMain.SetCellValue(CAmount, i, myMoneyControl.FormattedValue)
                    grdMain.SetCellValue(CStatus, i, .PodxAtStat.Trim)
                    grdMain.SetCellValue(CAcctVerified, i, False)
                    grdMain.SetCellValue(CAmountVerified, i, "  ")
                    ' Stores the array index that DeleteRowFromGrid later reads back to pick the
                    ' account to delete.
                    grdMain.SetCellValue(CRecordPointer, i, i)
                End If
            End With
        Next

        ' The saved layout is applied after the rows exist, under the same key SaveSettings uses.
        SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmPOInspectGrid")

        grdMain.Width = grdMain.Width + 1
        grdMain.Width = grdMain.Width - 1


        'Recalculate the total PO amount
        CalculateTotalPOAmount()
    End Sub

End Class
