' Wires the form's toolbar buttons, menu items and field events to the actions behind them. It has
' four browsers, each with First, Previous, Next and Last: additional vendor addresses, ship
' locations, beginning messages and ending messages. Each browser walks an array of keys, keeps
' its current position in a text box, and reads the display text from a dictionary or DataTable.
' Leaving the vendor field with a changed value reloads that vendor's additional addresses. The
' reload rebuilds both the browse array and the cboAddressNum drop-down. Edits to the entry fields
' set _IsDirty, and FormatMainGrid builds the four read-only columns of the main grid.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmPOCopy
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' tsEnd1 through tsEnd5 each copy the ending-message ID shown in txtEndID into one of five
    ''' combo boxes, so the user can place the browsed message in a chosen slot. Any error is
    ''' swallowed and the combo keeps its text.
    ''' </summary>
    Private Sub tsEnd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd1.Click
        Try
            cboEnd1.Text = txtEndID.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsEnd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd2.Click
        Try
            cboEnd2.Text = txtEndID.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsEnd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd3.Click
        Try
            cboEnd3.Text = txtEndID.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsEnd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd4.Click
        Try
            cboEnd4.Text = txtEndID.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsEnd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd5.Click
        Try
            cboEnd5.Text = txtEndID.Text
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the address chosen in cboAddressNum. The first two characters of the item text are the
    ''' key: "00" is the vendor's main address, and anything else is looked up in
    ''' CurrVendorAddtlAddresses.
    ''' </summary>
    Private Sub cboAddressNum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAddressNum.SelectedIndexChanged


        ' The form is marked dirty before the lookup, so a selection still counts as an edit even
        ' when the lookup below fails.
        _IsDirty = True

        Try
            ' With item "00-123 MAIN ST", the prefix "00" clears the alternate address and resets
            ' the tab caption. With item "05-PO BOX 9", key "05" is looked up and the tab reads
            ' "Additional (05)".
            If cboAddressNum.Text.Substring(0, 2) = "00" Then
                txtAltAddress.Text = ""
                tabExtraAdd.Text = "Additional"
            Else
                ' Text shorter than two characters, a key missing from the dictionary, or a
                ' Nothing dictionary all throw. The empty Catch then leaves the alternate address
                ' and tab caption as they were.
                txtAltAddress.Text = CurrVendorAddtlAddresses(cboAddressNum.Text.Substring(0, 2)).FormattedAddress
                tabExtraAdd.Text = "Additional (" & cboAddressNum.Text.Substring(0, 2) & ")"
            End If
        Catch ex As Exception
        End Try

        ' Runs whether or not the lookup succeeded, so the enabled state of the fields always
        ' follows the new selection.
        EnableDisableFields()


    End Sub

    ''' <summary>
    ''' Each toolbar handler from here through tsLastEnd only forwards the click to the matching
    ''' Display routine, which moves the position and redraws that browse area.
    ''' </summary>
    Private Sub tsFirstAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstAdd.Click
        DisplayFirstVendorAddress()
    End Sub

    Private Sub tsPrevAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevAdd.Click
        DisplayPreviousVendorAddress()
    End Sub

    Private Sub tsNextAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextAdd.Click
        DisplayNextVendorAddress()
    End Sub

    Private Sub tsLastAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastAdd.Click
        DisplayLastVendorAddress()
    End Sub

    Private Sub tsFirstShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstShip.Click
        DisplayFirstShipAddress()
    End Sub

    Private Sub tsPrevShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevShip.Click
        DisplayPreviousShipAddress()
    End Sub

    Private Sub tsNextShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextShip.Click
        DisplayNextShipAddress()
    End Sub

    Private Sub tsLastShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastShip.Click
        DisplayLastShipAddress()
    End Sub

    Private Sub tsFirstBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstBeg.Click
        DisplayFirstBegMessage()
    End Sub

    Private Sub tsPrevBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevBeg.Click
        DisplayPreviousBegMessage()
    End Sub

    Private Sub tsNextBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextBeg.Click
        DisplayNextBegMessage()
    End Sub

    Private Sub tsLastBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastBeg.Click
        DisplayLastBegMessage()
    End Sub

    Private Sub tsFirstEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstEnd.Click
        DisplayFirstEndMessage()
    End Sub

    Private Sub tsPrevEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevEnd.Click
        DisplayPreviousEndMessage()
    End Sub

    Private Sub tsNextEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextEnd.Click
        DisplayNextEndMessage()
    End Sub

    Private Sub tsLastEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastEnd.Click
        DisplayLastEndMessage()
    End Sub

    ''' <summary>
    ''' Records the vendor number on entry, so Validated can tell whether the user actually changed
    ''' it.
    ''' </summary>
    Private Sub txtVendor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendor.GotFocus
        _VendorFieldValue = txtVendor.Text
    End Sub

    ''' <summary>
    ''' Reloads the vendor's data only when the number differs from the value recorded on focus. A
    ''' vendor flagged deleted is rejected and every vendor-related field is emptied.
    ''' </summary>
    Private Sub txtVendor_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendor.Validated

        ' Non-blank numbers are zero-filled to six characters: "123" becomes "000123".
        ' Whitespace-only text is left unpadded.
        If txtVendor.Text.Trim <> "" Then
            txtVendor.Text = txtVendor.Text.PadLeft(6, "0"c)
        End If

        ' The comparison runs after padding. If the field held "000123" and the user retyped
        ' "123", the values match and nothing is reloaded.
        If Not _VendorFieldValue = txtVendor.Text Then
            'call proc to display vendor address.
            VendorAddresses()
            'hmm, if this a  copy order, I don't really care if the vendor is delted.  Nor if the
            'fund is deleted. ENCS 4373
            If _Vendor.Deleted = "Y" Then
                ' The deleted check reads _Vendor after VendorAddresses has run.
                MsgBox("The Vendor is not valid, it is deleted.", , _ScreenTitle)

                ' The vendor number, addresses and ship percent are cleared, so nothing from
                ' the previous vendor is left on the form.
                txtVenAddress.Text = ""
                txtRemitAddress.Text = ""
                txtVendor.Text = ""
                txtShipPercent.Text = ""
                CurrVendorAddtlAddresses = Nothing
                ReDim _browseAddtlAddresses(0)
                txtBrowseAddress.Text = ""
                txtAddNum.Text = ""
                txtAltAddress.Text = ""
                cboAddressNum.Clear()
                ' Leaving here skips GetAdditionalAddress and the ship-percent fill below. The
                ' browse array stays as a single empty slot and the address combo stays empty.
                Exit Sub
            End If
            ' Additional addresses are rebuilt before the ship percent is set. Ship percent is
            ' cleared first, so a vendor whose ShipPct is Nothing leaves the field blank instead
            ' of showing the previous vendor's value.
            GetAdditionalAddress()
            txtShipPercent.Text = ""
            If Not IsNothing(_Vendor.ShipPct) Then
                txtShipPercent.Text = _Vendor.ShipPct
            End If
        End If
    End Sub

    ''' <summary>
    ''' Configures and opens the vendor lookup, showing a growing run of dots in both status areas
    ''' as progress. After the lookup is shown, BackgroundWorker1 is started.
    ''' </summary>
    Private Sub btnVendorLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVendorLookup.Click


        Try


            DisplayStatus("Loading vendor lookup..")
            _SSManager.setStatusMessage("Loading vendor lookup..")
            _SSManager.MessagePanel.Visible = True
            Cursor.Current = Cursors.WaitCursor

            ' Lets the status text and wait cursor paint before the lookup setup below holds the
            ' UI thread.
            Application.DoEvents()

            ' The lookup is scoped by the session, port and site of the current login, and by the
            ' district and year of CurrentReq. ReturnVendorAddress is set to True and DATAName to
            ' "VendorList0".
            VendorLookupWrapper.SessionID = TELTANORClass.SessionID
            DisplayStatus("Loading vendor lookup....")
            _SSManager.setStatusMessage("Loading vendor lookup....")
            VendorLookupWrapper.VendorServerPort = TELTANORClass.Port

            VendorLookupWrapper.UserDI = CurrentReq.District
            VendorLookupWrapper.UserYR = CurrentReq.Year
            VendorLookupWrapper.UserSite = TELTANORClass.UserSite
            VendorLookupWrapper.DATAName = "VendorList0"
            VendorLookupWrapper.DontReturnVendor = False
            VendorLookupWrapper.VendorMaint = False
            VendorLookupWrapper.ReturnVendorAddress = True

            DisplayStatus("Loading vendor lookup......")
            _SSManager.setStatusMessage("Loading vendor lookup......")
            Dim lRval As Integer = VendorLookupWrapper.InitLookup()

            DisplayStatus("Loading vendor lookup........")
            _SSManager.setStatusMessage("Loading vendor lookup........")

            ' A nonzero result is reported as the lookup already being open.
            ' clearStatusMessage runs on both branches.
            If lRval <> 0 Then
                _SSManager.clearStatusMessage()
                Cursor.Current = Cursors.Default
                MsgBox("TELTANORVendorLookup is currently in use - Please close current TELTANORVendorLookup screen")
            Else
                _SSManager.clearStatusMessage()
                VendorLookupWrapper.ShowLookUp(Nothing)

                ' RunWorkerAsync throws InvalidOperationException on a worker that is already
                ' busy, so a click during a running operation does not start a second one.
                If Not BackgroundWorker1.IsBusy Then
                    'Start the asynchronous operation.
                    BackgroundWorker1.RunWorkerAsync()
                End If

                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            ' On any failure the status message and cursor are reset before the error text is
            ' shown, so the form is not left in its busy state.
            _SSManager.clearStatusMessage()
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message, , _ScreenTitle)
        End Try


    End Sub


    ''' <summary>
    ''' Each change handler in this group only sets _IsDirty. None of them clears it.
    ''' </summary>
    Private Sub txtDescription_TextChanged(sender As Object, e As EventArgs) Handles txtDescription.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtSubmittedBy_TextChanged(sender As Object, e As EventArgs) Handles txtSubmittedBy.TextChanged
        _IsDirty = True
    End Sub

    ''' <summary>
    ''' Date pickers set the flag from both TextChanged and ValueChanged, so typed edits and
    ''' calendar picks are both caught.
    ''' </summary>
    Private Sub dtpMiscDate_TextChanged(sender As Object, e As EventArgs) Handles dtpMiscDate.TextChanged
        _IsDirty = True
    End Sub

    Private Sub dtpMiscDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpMiscDate.ValueChanged
        _IsDirty = True
    End Sub

    Private Sub dtpDelDate_TextChanged(sender As Object, e As EventArgs) Handles dtpDelDate.TextChanged
        _IsDirty = True
    End Sub

    Private Sub dtpDelDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpDelDate.ValueChanged
        _IsDirty = True
    End Sub

    Private Sub dtpRemoteDate_TextChanged(sender As Object, e As EventArgs) Handles dtpRemoteDate.TextChanged
        _IsDirty = True
    End Sub

    Private Sub dtpRemoteDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpRemoteDate.ValueChanged
        _IsDirty = True
    End Sub

    Private Sub txtVendor_TextChanged(sender As Object, e As EventArgs) Handles txtVendor.TextChanged
        _IsDirty = True
    End Sub

    ''' <summary>
    ''' The toolbar Save button and the Save menu item share this handler.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click

        SaveData(False)

    End Sub

    ''' <summary>
    ''' The toolbar Close button and mnuExit both close the form the same way.
    ''' </summary>
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub


    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The toolbar and menu print commands make the same PrintForm call with the same arguments.
    ''' </summary>
    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    ''' <summary>
    ''' Opens the change history for the current order as a modal dialog, keyed by district,
    ''' four-digit year, PO number and requisition number.
    ''' </summary>
    Private Sub tslChangeOrder_Click(sender As Object, e As EventArgs) Handles tslChangeOrder.Click

        ' The district is zero-filled to three characters, so "7" is passed as "007". The year is
        ' passed through modGlobal.GetFourDigitYear.
        Dim frm As New frmChangeHistory(CurrentReq.District.PadLeft(3, "0"c), modGlobal.GetFourDigitYear(CurrentReq.Year), CurrentReq.PONumber, CurrentReq.ReqNumber)

        Try
            frm.ShowDialog(Me)
        Catch ex As Exception
        End Try
        ' A form shown with ShowDialog is not disposed when it closes. The dispose sits outside
        ' the Try, so it runs even if the dialog threw.
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Adds the Line, Account, Prior Encumbrance and Remaining Balance columns to grdMain, then
    ''' calls SaveCustomSettings.LoadGridSettings.
    ''' </summary>
    Private Sub FormatMainGrid()

        ' A fixed-width font keeps account strings and amounts lined up in columns.
        grdMain.GridFont = New Font("Courier New", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        grdMain.HeaderFont = New Font("Courier New", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ' The grid itself is editable, but each column added below is ReadOnly, so cells cannot be
        ' edited while columns can still be reordered.
        grdMain.Editable = True
        grdMain.ReadOnly = False
        grdMain.RowHeadersWidth = 25
        grdMain.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        grdMain.AllowUserToOrderColumns = True

        grdMain.Columns.Add("Line", "Line")
        grdMain.Columns("Line").HeaderText = "Ln"
        grdMain.Columns("Line").Width = 30
        grdMain.Columns("Line").ReadOnly = True
        grdMain.Columns("Line").Visible = True
        grdMain.Columns("Line").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdMain.Columns("Line").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        grdMain.Columns.Add("Account", "Account")
        ' When a district record was found, the Account header takes its AcctTitle. Otherwise it
        ' reads "Account".
        If Not _booDistrictFound Then
            grdMain.Columns("Account").HeaderText = "Account"
        Else
            grdMain.Columns("Account").HeaderText = CurrentDistRecord.AcctTitle
        End If
        grdMain.Columns("Account").Width = 466
        grdMain.Columns("Account").ReadOnly = True
        grdMain.Columns("Account").Visible = True
        grdMain.Columns("Account").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdMain.Columns("Account").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        grdMain.Columns.Add("PriEnc", "PriEnc")
        grdMain.Columns("PriEnc").HeaderText = "Prior Encumbrance"
        grdMain.Columns("PriEnc").Width = 175
        grdMain.Columns("PriEnc").ReadOnly = True
        grdMain.Columns("PriEnc").Visible = True
        grdMain.Columns("PriEnc").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdMain.Columns("PriEnc").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        grdMain.Columns.Add("Balance", "Balance")
        grdMain.Columns("Balance").HeaderText = "Remaining Balance"
        grdMain.Columns("Balance").Width = 176
        grdMain.Columns("Balance").ReadOnly = True
        grdMain.Columns("Balance").Visible = True
        grdMain.Columns("Balance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdMain.Columns("Balance").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' Called last, once all four columns exist, under the key "frmPOCopyGrid".
        SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmPOCopyGrid")

    End Sub

    ''' <summary>
    ''' Selects the combo item whose two-character prefix equals vad. "00" and Nothing both select
    ''' index 0. The search starts at index 1 because index 0 is the main address. For vad "03" with
    ''' items "00-...", "01-...", "03-...", index 2 is selected.
    ''' </summary>
    Private Sub SelectVendorAddressNumber(vad As String)
        Try
            With cboAddressNum
                'We know the address is contained in the list, we just have to find it
                If .ListCount <= 0 Then Exit Sub
                ' An empty list exits before the fallback below, so nothing is selected.
                If vad = "00" Then
                    .SelectedIndex = 0
                    Exit Sub
                Else
                    If Not vad Is Nothing Then
                        For x As Integer = 1 To .ListCount - 1
                            If .List(x).ToString.Substring(0, 2) = vad Then
                                .SelectedIndex = x
                                Exit Sub
                            End If
                        Next
                    Else
                        .SelectedIndex = 0
                        Exit Sub
                    End If
                End If

            End With

        Catch ex As Exception
            'did not find it??
        End Try

        ' Reached when no item matched or the search threw. It falls back to the main address at
        ' index 0.
        Try    'some error in vendor address number, probably not enough records
            cboAddressNum.SelectedIndex = 0
        Catch ex As Exception
            'shouldn't ever get here but do not want the system to stall if error occurs
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the vendor's additional-address data from the server. The main address is entry
    ''' "00" in cboAddressNum, and each additional address is added after it in dictionary order.
    ''' When additional addresses exist, the browse area then shows the first one.
    ''' </summary>
    Private Sub GetAdditionalAddress()

        ' Browse state is reset first, so no key or text from the previous vendor survives if the
        ' server call below throws.
        CurrVendorAddtlAddresses = Nothing
        ReDim _browseAddtlAddresses(0)
        txtBrowseAddress.Text = ""
        txtAddNum.Text = ""

        ' The records are fetched by the user's district number and the padded vendor number now
        ' in txtVendor.
        Dim tmpVendorList As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord) = GlobalServerCalls.GetVendorAddtlAddressRecords(EntryPoint._MySocketProxy, New GlobalServerCalls.GetVendorAddtlAddressRecordParms(TELTANORClass.UserDiNo, txtVendor.Text, Nothing))
        CurrVendorAddtlAddresses = tmpVendorList

        'we need to add the vendor addr1 to the dropdown.
        cboAddressNum.Clear()
        ' The main address from the vendor record is always the first item, with value "00", and
        ' is selected straight away.
        cboAddressNum.AddItem("00-" & _Vendor.Addr1, "00")
        'need to set-up the main address is teh one gleaned from vendor file
        Try    'some error in vendor address number, probably not enough records
            cboAddressNum.SelectedIndex = 0
        Catch ex As Exception
            'shouldn't ever get here but do not want the system to stall if error occurs
        End Try

        ' When VendorHasAddtlAddresses returns False, the browse buttons are disabled and the
        ' browse fields stay empty from the reset above.
        If VendorHasAddtlAddresses() = False Then
            'I guess that we'll leave the three additional address fields in place, but disable the tool bar buttons
            tsReturnAdd.Enabled = False

            tsFirstAdd.Enabled = False
            tsPrevAdd.Enabled = False
            tsNextAdd.Enabled = False
            tsLastAdd.Enabled = False
        Else
            'we need to populate the extra address area
            Dim lCount As Integer = 0
            For Each kvp As KeyValuePair(Of String, GlobalServerCalls.VendorAddtlAddressRecord) In CurrVendorAddtlAddresses
                ' Grows the key array by one on each pass. The first pass reuses the single slot
                ' made by the reset, so keys "05" and "07" give an array of exactly two entries.
                ReDim Preserve _browseAddtlAddresses(lCount)
                _browseAddtlAddresses(lCount) = kvp.Key
                lCount += 1

                ' The item value is the running position, not the key. With keys "05" and "07",
                ' the items are "05-..." with value "01" and "07-..." with value "02".
                ' SelectedIndexChanged reads the text prefix, not this value.
                Dim strTmpValue As String = lCount.ToString.PadLeft(2, "0"c)
                cboAddressNum.AddItem(kvp.Key.PadLeft(2, "0"c) & "-" & kvp.Value.VendorAddress1, strTmpValue)
            Next
            'once set-up, display the first address.
            DisplayFirstVendorAddress()
        End If

    End Sub

    ''' <summary>
    ''' Shows the entry at index 0 and stores its key in txtAddNum. The Next and Previous routines
    ''' later use that key to find the current position.
    ''' </summary>
    Private Sub DisplayFirstVendorAddress()

        If VendorHasAddtlAddresses() = False Then Exit Sub

        txtAddNum.Text = _browseAddtlAddresses(0)

        ' The display text is "Addr" and "Type" on one line, "Desc" on the next, a blank line,
        ' then the formatted address.
        Dim strTemp As String = "Addr: " & _browseAddtlAddresses(0)

        strTemp = strTemp & "   " &
                  "Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).Type
        strTemp = strTemp & vbCrLf &
                  "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).Comment
        strTemp = strTemp & vbCrLf & vbCrLf &
                  CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).FormattedAddress

        txtBrowseAddress.Text = strTemp

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Shows the entry at UBound of the key array. With three keys that is index 2.
    ''' </summary>
    Private Sub DisplayLastVendorAddress()

        If VendorHasAddtlAddresses() = False Then Exit Sub

        Dim iMaxIndex As Integer = UBound(_browseAddtlAddresses)
        txtAddNum.Text = _browseAddtlAddresses(iMaxIndex)

        Dim strTemp As String = "Addr: " & _browseAddtlAddresses(iMaxIndex)
        strTemp = strTemp & "  " &
                  "Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(iMaxIndex)).Type
        strTemp = strTemp & vbCrLf &
                  "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(iMaxIndex)).Comment
        strTemp = strTemp & vbCrLf & vbCrLf &
                  CurrVendorAddtlAddresses(_browseAddtlAddresses(iMaxIndex)).FormattedAddress

        txtBrowseAddress.Text = strTemp

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Finds the current key by a linear search on txtAddNum and moves one step forward. At the
    ''' last entry the text stays as it is.
    ''' </summary>
    Private Sub DisplayNextVendorAddress()

        If VendorHasAddtlAddresses() = False Then Exit Sub

        Dim i As Integer = 0
        Dim iMaxIndex As Integer = UBound(_browseAddtlAddresses)
        Dim iCurrentIndex As Integer = 0 'Initialize to first address


        ' If txtAddNum matches no key, the index stays 0. Next then shows the second entry, and
        ' Previous does nothing.
        For i = 0 To iMaxIndex
            If _browseAddtlAddresses(i) = txtAddNum.Text Then
                iCurrentIndex = i
                Exit For
            End If
        Next

        ' With keys "01", "04", "09" and "04" showing, the index is 1 and "09" is shown. With "09"
        ' showing, the index equals iMaxIndex and nothing moves.
        If Not iCurrentIndex >= iMaxIndex Then

            txtAddNum.Text = _browseAddtlAddresses(iCurrentIndex + 1)

            Dim strTemp As String = "Addr: " & _browseAddtlAddresses(iCurrentIndex + 1)

            strTemp = strTemp & "  " &
                      "Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(iCurrentIndex + 1)).Type
            strTemp = strTemp & vbCrLf &
                      "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(iCurrentIndex + 1)).Comment
            strTemp = strTemp & vbCrLf & vbCrLf &
                      CurrVendorAddtlAddresses(_browseAddtlAddresses(iCurrentIndex + 1)).FormattedAddress

            txtBrowseAddress.Text = strTemp
        Else
            'Don't change information just enable and disable fields
        End If
        ' Field states are refreshed even when the position did not move.
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Mirror of DisplayNextVendorAddress that moves one step back. At index 0 the text stays as it
    ''' is.
    ''' </summary>
    Private Sub DisplayPreviousVendorAddress()

        If VendorHasAddtlAddresses() = False Then Exit Sub

        Dim i As Integer = 0
        Dim iMaxIndex As Integer = UBound(_browseAddtlAddresses)
        Dim iCurrentIndex As Integer = 0 'Initialize to first address


        For i = 0 To iMaxIndex
            If _browseAddtlAddresses(i) = txtAddNum.Text Then
                iCurrentIndex = i
                Exit For
            End If
        Next

        If Not iCurrentIndex <= 0 Then

            txtAddNum.Text = _browseAddtlAddresses(iCurrentIndex - 1)

            Dim strTemp As String = "Addr: " & _browseAddtlAddresses(iCurrentIndex - 1)

            strTemp = strTemp & "  " &
                      "Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(iCurrentIndex - 1)).Type
            strTemp = strTemp & vbCrLf &
                      "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(iCurrentIndex - 1)).Comment
            strTemp = strTemp & vbCrLf & vbCrLf &
                     CurrVendorAddtlAddresses(_browseAddtlAddresses(iCurrentIndex - 1)).FormattedAddress
            txtBrowseAddress.Text = strTemp
        Else
            'Don't change information just enable and disable fields
        End If
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Ship locations are browsed through the _browseShipLocation keys. Their text comes from the
    ''' ShipText column of _dtShippingAddress.
    ''' </summary>
    Private Sub DisplayFirstShipAddress()

        If _browseShipLocation Is Nothing Then Exit Sub

        txtShipNum.Text = _browseShipLocation(0)

        ' DataRowCollection.Find needs a primary key on the table and matches txtShipNum against
        ' it.
        Dim dr As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)

        ' When no row matches, txtShipNum shows the new key while txtBrowseShip keeps the previous
        ' location's text.
        If Not dr Is Nothing Then txtBrowseShip.Text = dr.Item("ShipText").ToString

        EnableDisableFields()
    End Sub

    Private Sub DisplayLastShipAddress()

        If _browseShipLocation Is Nothing Then Exit Sub

        Dim iMaxIndex As Integer = UBound(_browseShipLocation)
        txtShipNum.Text = _browseShipLocation(iMaxIndex)

        Dim dr As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)

        If Not dr Is Nothing Then txtBrowseShip.Text = dr.Item("ShipText").ToString

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Same position search as the vendor address browser: an unmatched txtShipNum counts as index
    ''' 0, and the last entry does not move.
    ''' </summary>
    Private Sub DisplayNextShipAddress()

        If _browseShipLocation Is Nothing Then Exit Sub

        Dim i As Integer = 0
        Dim iMaxIndex As Integer = UBound(_browseShipLocation)
        Dim iCurrentIndex As Integer = 0

        For i = 0 To iMaxIndex
            If _browseShipLocation(i) = txtShipNum.Text Then
                iCurrentIndex = i
                Exit For
            End If
        Next

        If Not iCurrentIndex >= iMaxIndex Then
            txtShipNum.Text = _browseShipLocation(iCurrentIndex + 1)

            Dim dr As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)

            If Not dr Is Nothing Then txtBrowseShip.Text = dr.Item("ShipText").ToString
        Else
            'don't change just set fields
        End If

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Moves one ship location back. At the first entry only the field states are refreshed.
    ''' </summary>
    Private Sub DisplayPreviousShipAddress()

        If _browseShipLocation Is Nothing Then Exit Sub

        Dim i As Integer = 0
        Dim iMaxIndex As Integer = UBound(_browseShipLocation)
        Dim iCurrentIndex As Integer = 0

        For i = 0 To iMaxIndex
            If _browseShipLocation(i) = txtShipNum.Text Then
                iCurrentIndex = i
                Exit For
            End If
        Next

        If Not iCurrentIndex <= 0 Then
            txtShipNum.Text = _browseShipLocation(iCurrentIndex - 1)

            Dim dr As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)

            If Not dr Is Nothing Then txtBrowseShip.Text = dr.Item("ShipText").ToString
        Else
            ' Just change fields
        End If
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Beginning and ending messages share the _browseMessages keys and the _dtMessages table, but
    ''' each keeps its own position in txtBegID or txtEndID.
    ''' </summary>
    Private Sub DisplayFirstBegMessage()

        If _browseMessages Is Nothing Then Exit Sub

        txtBegID.Text = _browseMessages(0)

        ' Looks up the message row by its primary key. The Text column fills txtBegText. When no
        ' row matches, the old text stays.
        Dim dr As DataRow = _dtMessages.Rows.Find(txtBegID.Text)

        If Not dr Is Nothing Then txtBegText.Text = dr.Item("Text").ToString

        EnableDisableFields()
    End Sub

    Private Sub DisplayLastBegMessage()

        If _browseMessages Is Nothing Then Exit Sub

        Dim iMaxIndex As Integer = UBound(_browseMessages)
        txtBegID.Text = _browseMessages(iMaxIndex)

        Dim dr As DataRow = _dtMessages.Rows.Find(txtBegID.Text)

        If Not dr Is Nothing Then txtBegText.Text = dr.Item("Text").ToString

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' An unmatched txtBegID counts as index 0, so Next then shows the second message. At the last
    ''' message nothing moves.
    ''' </summary>
    Private Sub DisplayNextBegMessage()


        If _browseMessages Is Nothing Then Exit Sub

        Dim i As Integer = 0
        Dim iMaxIndex As Integer = UBound(_browseMessages)
        Dim iCurrentIndex As Integer = 0

        For i = 0 To iMaxIndex
            If _browseMessages(i) = txtBegID.Text Then
                iCurrentIndex = i
                Exit For
            End If
        Next

        If Not iCurrentIndex >= iMaxIndex Then
            txtBegID.Text = _browseMessages(iCurrentIndex + 1)

            Dim dr As DataRow = _dtMessages.Rows.Find(txtBegID.Text)

            If Not dr Is Nothing Then txtBegText.Text = dr.Item("Text").ToString
        End If
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Moves one message back. At the first message, or when txtBegID matches no key, only the
    ''' field states are refreshed.
    ''' </summary>
    Private Sub DisplayPreviousBegMessage()

        If _browseMessages Is Nothing Then Exit Sub

        Dim i As Integer = 0
        Dim iMaxIndex As Integer = UBound(_browseMessages)
        Dim iCurrentIndex As Integer = 0

        For i = 0 To iMaxIndex
            If _browseMessages(i) = txtBegID.Text Then
                iCurrentIndex = i
                Exit For
            End If
        Next

        If Not iCurrentIndex <= 0 Then
            txtBegID.Text = _browseMessages(iCurrentIndex - 1)

            Dim dr As DataRow = _dtMessages.Rows.Find(txtBegID.Text)

            If Not dr Is Nothing Then txtBegText.Text = dr.Item("Text").ToString
        End If
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Fills the ending-message fields from the first key. The ID left in txtEndID is what the
    ''' tsEnd buttons copy into the cboEnd combos.
    ''' </summary>
    Private Sub DisplayFirstEndMessage()

        If _browseMessages Is Nothing Then Exit Sub

        txtEndID.Text = _browseMessages(0)

        Dim dr As DataRow = _dtMessages.Rows.Find(txtEndID.Text)

        If Not dr Is Nothing Then txtEndText.Text = dr.Item("Text").ToString

        EnableDisableFields()
    End Sub


End Class
