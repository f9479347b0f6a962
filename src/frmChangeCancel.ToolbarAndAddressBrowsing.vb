' Handles the change-order form's field edits, toolbar commands, vendor lookup and record
' browsing. Each edit sets _IsDirty. Four browsers (additional vendor addresses, ship locations,
' beginning messages and ending messages) keep an ordered key array, read the current key back
' from a textbox, fetch details by key from a dictionary or DataTable, and call
' EnableDisableFields after each move. The vendor lookup opens a separate lookup screen;
' BackgroundWorker1 polls that screen's result and marshals it back to the UI thread through
' BeginInvoke. After a vendor change, VendorAddresses runs before GetAdditionalAddress, which then
' fills both the combo and the address browse array.
#Region "Imports"
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases
Imports ZalvaLio.GlobalServerCalls
Imports System.Threading

#End Region

Partial Public Class frmChangeCancel
    Inherits System.Windows.Forms.Form

#Region "Form Level DataTables"

#End Region

#Region "Form Level Globals"

#End Region

#Region "Form Level Methods"

    ''' <summary>
    ''' Combo item text starts with a two-character address number, and "00" is the vendor's main
    ''' address. Any exception is swallowed and leaves the address fields unchanged, for example
    ''' text shorter than two characters or a prefix missing from CurrVendorAddtlAddresses.
    ''' EnableDisableFields still runs after the Try.
    ''' </summary>
    Private Sub cboAddressNum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAddressNum.SelectedIndexChanged
        _IsDirty = True
        Try
            If cboAddressNum.Text.Substring(0, 2) = "00" Then
                txtAltAddress.Text = ""
                tabExtraAdd.Text = "Additional"
            Else
                ' The dictionary key is the item's first two characters. GetAdditionalAddress
                ' builds item text as the key padded to two digits plus a dash, so the item
                ' "05-Main St" looks up key "05".
                txtAltAddress.Text = CurrVendorAddtlAddresses.Item(cboAddressNum.Text.Substring(0, 2)).FormattedAddress
                tabExtraAdd.Text = "Additional (" & cboAddressNum.Text.Substring(0, 2) & ")"
            End If

        Catch ex As Exception

        End Try

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Each navigation button only forwards to a Display method. That method moves the browse
    ''' position and refreshes the button states itself.
    ''' </summary>
    Private Sub tsFirstAdd_Click(sender As Object, e As EventArgs) Handles tsFirstAdd.Click
        DisplayFirstVendorAddress()
    End Sub

    Private Sub tsPrevAdd_Click(sender As Object, e As EventArgs) Handles tsPrevAdd.Click
        DisplayPreviousVendorAddress()
    End Sub

    Private Sub tsNextAdd_Click(sender As Object, e As EventArgs) Handles tsNextAdd.Click
        DisplayNextVendorAddress()
    End Sub

    Private Sub tsLastAdd_Click(sender As Object, e As EventArgs) Handles tsLastAdd.Click
        DisplayLastVendorAddress()
    End Sub

    Private Sub tsFirstShip_Click(sender As Object, e As EventArgs) Handles tsFirstShip.Click
        DisplayFirstShipAddress()
    End Sub

    Private Sub tsPrevShip_Click(sender As Object, e As EventArgs) Handles tsPrevShip.Click
        DisplayPreviousShipAddress()
    End Sub

    Private Sub tsNextShip_Click(sender As Object, e As EventArgs) Handles tsNextShip.Click
        DisplayNextShipAddress()
    End Sub

    Private Sub tsLastShip_Click(sender As Object, e As EventArgs) Handles tsLastShip.Click
        DisplayLastShipAddress()
    End Sub

    Private Sub tsFirstBeg_Click(sender As Object, e As EventArgs) Handles tsFirstBeg.Click
        DisplayFirstBegMessage()
    End Sub

    Private Sub tsPrevBeg_Click(sender As Object, e As EventArgs) Handles tsPrevBeg.Click
        DisplayPreviousBegMessage()
    End Sub

    Private Sub tsNextBeg_Click(sender As Object, e As EventArgs) Handles tsNextBeg.Click
        DisplayNextBegMessage()
    End Sub

    Private Sub tsLastBeg_Click(sender As Object, e As EventArgs) Handles tsLastBeg.Click
        DisplayLastBegMessage()
    End Sub

    Private Sub tsFirstEnd_Click(sender As Object, e As EventArgs) Handles tsFirstEnd.Click
        DisplayFirstEndMessage()
    End Sub

    Private Sub tsPrevEnd_Click(sender As Object, e As EventArgs) Handles tsPrevEnd.Click
        DisplayPreviousEndMessage()
    End Sub

    Private Sub tsNextEnd_Click(sender As Object, e As EventArgs) Handles tsNextEnd.Click
        DisplayNextEndMessage()
    End Sub

    Private Sub tsLastEnd_Click(sender As Object, e As EventArgs) Handles tsLastEnd.Click
        DisplayLastEndMessage()
    End Sub

    ''' <summary>
    ''' Stores the vendor number as it was on entry, so Validated can tell whether the user actually
    ''' changed it.
    ''' </summary>
    Private Sub txtVendor_GotFocus(sender As Object, e As EventArgs) Handles txtVendor.GotFocus
        _VendorFieldValue = txtVendor.Text
    End Sub

    Private Sub txtVendor_Validated(sender As Object, e As EventArgs) Handles txtVendor.Validated
        If txtVendor.Text.Trim <> "" Then
            ' Pads to six digits, so "123" becomes "000123". Blank or whitespace-only text is left
            ' alone.
            txtVendor.Text = txtVendor.Text.PadLeft(6, "0"c)
        End If

        ' The comparison uses the padded value. Retyping "123" over "000123" counts as no change,
        ' so nothing reloads. When the number does change, the main and additional addresses are
        ' reloaded and the ship percent is reset from the newly loaded _Vendor.
        If _VendorFieldValue <> txtVendor.Text Then
            VendorAddresses()
            GetAdditionalAddress()
            txtShipPercent.Text = ""
            If Not IsNothing(_Vendor.ShipPct) Then
                txtShipPercent.Text = _Vendor.ShipPct
            End If
        End If
    End Sub 'txtVendor_Validated

    ''' <summary>
    ''' Configures the shared VendorLookupWrapper with session, port, district, year and site, then
    ''' opens the lookup screen without blocking. The chosen vendor comes back later through
    ''' BackgroundWorker1. Each step updates both status displays with more dots, and DoEvents lets
    ''' the status and wait cursor repaint before the slow InitLookup call. Every exception in this
    ''' handler is silently ignored.
    ''' </summary>
    Private Sub btnVendorLookup_Click(sender As Object, e As EventArgs) Handles btnVendorLookup.Click
        Try
            'TELTANORVendorLookup on Top
            DisplayStatus("Loading vendor lookup..")
            Me._SSManager.setStatusMessage("Loading vendor lookup..")
            Me._SSManager.MessagePanel.Visible = True
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            VendorLookupWrapper.SessionID = TELTANORNetBase.TELTANORClass.SessionID
            DisplayStatus("Loading vendor lookup....")
            Me._SSManager.setStatusMessage("Loading vendor lookup....")
            VendorLookupWrapper.VendorServerPort = TELTANORNetBase.TELTANORClass.Port
            VendorLookupWrapper.UserDI = Me.CurrentCO.District
            VendorLookupWrapper.UserYR = Me.CurrentCO.Year
            VendorLookupWrapper.UserSite = TELTANORNetBase.TELTANORClass.UserSite
            VendorLookupWrapper.DATAName = "VendorList0"
            VendorLookupWrapper.DontReturnVendor = False
            VendorLookupWrapper.VendorMaint = False
            VendorLookupWrapper.ReturnVendorAddress = True
            DisplayStatus("Loading vendor lookup......")
            Me._SSManager.setStatusMessage("Loading vendor lookup......")
            Dim Retvar As Integer = VendorLookupWrapper.InitLookup()
            DisplayStatus("Loading vendor lookup........")

            Me._SSManager.setStatusMessage("Loading vendor lookup........")

            ' A nonzero InitLookup result means another lookup screen is already open. In that
            ' case no lookup is shown and no worker is started.
            If Retvar <> 0 Then
                MsgBox("TELTANORVendorLookup is currently in use - Please close current TELTANORVendorLookup screen")
            Else

                'MUST be prior to code that opens the vendor lookup and leaves the button visible. If this set is beneath that, it'll not be executed until you close the lookup.
                Me._SSManager.clearStatusMessage()

                VendorLookupWrapper.ShowLookUp(Nothing)

                ' need to establish a worker thread to wait on response from the vendor lookup and update this form...
                If Not BackgroundWorker1.IsBusy Then
                    BackgroundWorker1.RunWorkerAsync()
                End If
                Cursor.Current = Cursors.Default

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' These handlers only flag unsaved edits. Each date picker marks the form dirty from both
    ''' TextChanged and ValueChanged, so either way of editing the date counts.
    ''' </summary>
    Private Sub txtDescription_TextChanged(sender As Object, e As EventArgs) Handles txtDescription.TextChanged
        _IsDirty = True

    End Sub

    Private Sub txtSubmittedBy_TextChanged(sender As Object, e As EventArgs) Handles txtSubmittedBy.TextChanged
        _IsDirty = True
    End Sub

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

    ''' <summary>
    ''' This also fires when code assigns the vendor number, for example the padding in
    ''' txtVendor_Validated or the returned lookup value. Those assignments mark the form dirty too.
    ''' </summary>
    Private Sub txtVendor_TextChanged(sender As Object, e As EventArgs) Handles txtVendor.TextChanged
        _IsDirty = True
    End Sub

    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click, mnuSave.Click

        ' The wait cursor doubles as a busy flag. A second Save click, from the toolbar or the
        ' menu, while a save is running is ignored.
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Any exception from SaveData is reported to the user. The Finally block always
            ' restores the default cursor, which also clears the busy flag above.
            SaveData(False)

        Catch ex As Exception
            MsgBox("The change order could not be saved: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The toolbar button and the Print menu item make the same PrintForm call.
    ''' </summary>
    Private Sub tsbPrintScreen_Click(sender As Object, e As EventArgs) Handles tsbPrintScreen.Click
        TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)

    End Sub

    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click
        TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub tslChangeOrder_Click(sender As Object, e As EventArgs) Handles tslChangeOrder.Click

        ' The history form gets the district padded to three digits ("7" becomes "007"), a
        ' four-digit year from GetFourDigitYear, and the PO and requisition numbers of the current
        ' change order.
        Dim frm As frmChangeHistory = New frmChangeHistory(Me.CurrentCO.District.PadLeft(3, "0"c), GetFourDigitYear(Me.CurrentCO.Year), Me.CurrentCO.PONumber, Me.CurrentCO.ReqNumber)

        Try
            frm.ShowDialog(Me)
        Catch ex As Exception
        Finally
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' even if showing it threw. That exception is swallowed.
            frm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Selects the combo entry whose first two characters match vad. "00" and Nothing both select
    ''' the main address at index 0. The scan starts at index 1 because index 0 is always the main
    ''' address. A matching item exits the method straight from inside the Try. If nothing matches,
    ''' control falls through to the second Try, which resets the selection to the main address. An
    ''' empty list exits before any selection is made.
    ''' </summary>
    Private Sub SelectVendorAddressNumber(ByVal vad As String)
        Try
            With cboAddressNum
                If .ListCount <= 0 Then Exit Sub

                If vad = "00" Then
                    CType(cboAddressNum, ComboBox).SelectedIndex = 0
                    Exit Sub
                End If

                If vad IsNot Nothing Then
                    For i As Integer = 1 To cboAddressNum.ListCount - 1
                        If cboAddressNum.List(i).ToString.Substring(0, 2) = vad Then
                            CType(cboAddressNum, ComboBox).SelectedIndex = i
                            Exit Sub
                        End If
                    Next
                Else
                    CType(cboAddressNum, ComboBox).SelectedIndex = 0
                End If
            End With
        Catch ex As Exception
        End Try
        Try
            CType(Me.cboAddressNum, ComboBox).SelectedIndex = 0
        Catch ex As Exception
        End Try

    End Sub

#Region "Browse Additional Address"

    ''' <summary>
    ''' Rebuilds all additional-address state for the vendor number in txtVendor. It clears the
    ''' dictionary, the browse array, the browse textboxes and the combo, requests the records for
    ''' the user's district, and adds the main address from _Vendor as combo item "00". It then
    ''' either disables the address browse controls or fills the browse array and shows the first
    ''' record.
    ''' </summary>
    Private Sub GetAdditionalAddress()
        CurrVendorAddtlAddresses = Nothing
        ' ReDim to (0) leaves a single Nothing element, not an empty array. Until the loop below
        ' refills it, this slot is the whole browse list.
        ReDim _browseAddtlAddresses(0)
        txtBrowseAddress.Text = ""
        txtAddNum.Text = ""

        ' request the vendor addresses
        Dim getVendAddrParms As GetVendorAddtlAddressRecordParms = New GetVendorAddtlAddressRecordParms(TELTANORNetBase.TELTANORClass.UserDiNo, txtVendor.Text, Nothing)
        Dim tmp As Dictionary(Of String, VendorAddtlAddressRecord) = GetVendorAddtlAddressRecords(_MySocketProxy, getVendAddrParms)
        CurrVendorAddtlAddresses = tmp
        Dim i As Integer

        Me.cboAddressNum.Clear()

        'header for the main address in the vendor file and set that address is selected
        Me.cboAddressNum.AddItem("00-" & _Vendor.Addr1, "00")
        Try
            CType(Me.cboAddressNum, ComboBox).SelectedIndex = 0
        Catch ex As Exception

        End Try

        'If no extra Vendor address exists then disable options
        If VendorHasAddtlAddresses() = False Then
            ' With no additional addresses, the return-address menu item and all four browse
            ' buttons are disabled. The method returns with the combo holding only the main
            ' address and nothing shown in the browse boxes.
            Me.mnuReturnAddr.Enabled = False
            Me.tsReturnAdd.Enabled = False
            Me.tsFirstAdd.Enabled = False
            Me.tsPrevAdd.Enabled = False
            Me.tsNextAdd.Enabled = False
            Me.tsLastAdd.Enabled = False
            Exit Sub
        End If

        'companies address setup
        i = 0

        'make an array of the keys only, for browsing the list
        For Each kvp As KeyValuePair(Of String, VendorAddtlAddressRecord) In CurrVendorAddtlAddresses

            ' The array grows by one slot per key, in the dictionary's enumeration order. That
            ' order becomes the browse order for First, Previous, Next and Last.
            ReDim Preserve _browseAddtlAddresses(i)
            _browseAddtlAddresses(i) = kvp.Key

            'address browse setup

            i = i + 1
            ' The combo item's value is the entry's position padded to two digits, not its key.
            ' Keys "05" and "07" get values "01" and "02", while their displayed prefixes stay
            ' "05" and "07".
            Dim q As String = i.ToString.PadLeft(2, "0"c)

            Me.cboAddressNum.AddItem(kvp.Key.PadLeft(2, "0"c) & "-" & kvp.Value.VendorAddress1, q)

        Next

        'Highlight first Vendor address
        DisplayFirstVendorAddress()

    End Sub

    ''' <summary>
    ''' Shows the record at array index 0 and stores its key in txtAddNum. Next and Previous use
    ''' txtAddNum to find the current position. The text is built as "Addr: key   Type: type", then
    ''' "Desc: comment", a blank line, and the formatted address.
    ''' </summary>
    Private Sub DisplayFirstVendorAddress()
        'this will put the very first address on the screen when called
        If VendorHasAddtlAddresses() = False Then Exit Sub
        txtAddNum.Text = _browseAddtlAddresses(0)
        Dim itmtxt As String = "Addr: " & _browseAddtlAddresses(0)
        itmtxt &= "   Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).Type
        itmtxt &= vbCrLf & "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).Comment
        itmtxt &= vbCrLf & vbCrLf & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).FormattedAddress
        txtBrowseAddress.Text = itmtxt

        'turn off/on the array browse arrows as needed
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' UBound gives the last index, so a list of three keys shows index 2.
    ''' </summary>
    Private Sub DisplayLastVendorAddress()

        'this will put the very last address on the screen when called
        If VendorHasAddtlAddresses() = False Then Exit Sub

        Dim depth As Integer = UBound(_browseAddtlAddresses)
        txtAddNum.Text = _browseAddtlAddresses(depth)
        Dim itmtxt As String = "Addr: " & _browseAddtlAddresses(depth)
        itmtxt &= "  Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(depth)).Type
        itmtxt &= vbCrLf & "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(depth)).Comment
        itmtxt &= vbCrLf & vbCrLf & CurrVendorAddtlAddresses(_browseAddtlAddresses(depth)).FormattedAddress
        txtBrowseAddress.Text = itmtxt

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Locates the current key by linear search on txtAddNum, then shows the following entry. With
    ''' keys {"02","05","09"} and "05" shown, StartRec is 1, which is below 2, so "09" is displayed.
    ''' At the last entry nothing changes. If the shown key is not found, StartRec stays 0 and Next
    ''' shows index 1.
    ''' </summary>
    Private Sub DisplayNextVendorAddress()
        'this will put the next address on the screen when called
        If VendorHasAddtlAddresses() = False Then Exit Sub
        Dim currrec As Integer = 0
        Dim ub As Integer = UBound(_browseAddtlAddresses)
        Dim StartRec As Integer = 0
        For currrec = 0 To ub
            If _browseAddtlAddresses(currrec) = txtAddNum.Text Then
                StartRec = currrec
                Exit For
            End If
        Next currrec

        If StartRec < ub Then
            txtAddNum.Text = _browseAddtlAddresses(StartRec + 1)
            Dim itmtxt As String = "Addr: " & _browseAddtlAddresses(StartRec + 1)
            itmtxt &= "  Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(StartRec + 1)).Type
            itmtxt &= vbCrLf & "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(StartRec + 1)).Comment
            itmtxt &= vbCrLf & vbCrLf & CurrVendorAddtlAddresses(_browseAddtlAddresses(StartRec + 1)).FormattedAddress
            txtBrowseAddress.Text = itmtxt
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Mirrors DisplayNextVendorAddress, but steps back one entry. At index 0, or when the shown
    ''' key is not in the array, StartRec is 0 and nothing changes. EnableDisableFields still runs
    ''' in every case.
    ''' </summary>
    Private Sub DisplayPreviousVendorAddress()

        'this will put the previous additional address on the screen when called
        If VendorHasAddtlAddresses() = False Then Exit Sub
        Dim currrec As Integer = 0
        Dim ub As Integer = UBound(_browseAddtlAddresses)
        Dim StartRec As Integer = 0

        For currrec = 0 To ub
            If _browseAddtlAddresses(currrec) = txtAddNum.Text Then
                StartRec = currrec
                Exit For
            End If
        Next currrec

        If StartRec > 0 Then
            txtAddNum.Text = _browseAddtlAddresses(StartRec - 1)
            Dim itmtxt As String = "Addr: " & _browseAddtlAddresses(StartRec - 1)
            itmtxt &= "  Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(StartRec - 1)).Type
            itmtxt &= vbCrLf & "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(StartRec - 1)).Comment
            itmtxt &= vbCrLf & vbCrLf & CurrVendorAddtlAddresses(_browseAddtlAddresses(StartRec - 1)).FormattedAddress
            txtBrowseAddress.Text = itmtxt
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub

#End Region


#Region "Browse Ship Addresses"

    ''' <summary>
    ''' Ship browsing walks _browseShipLocation and reads display text from the "ShipText" column of
    ''' _dtShippingAddress. Rows.Find matches on the table's primary key. When no row matches,
    ''' txtShipNum still moves to the new key but txtBrowseShip keeps the previous text. A Nothing
    ''' array means no ship locations are loaded, so the method does nothing.
    ''' </summary>
    Private Sub DisplayFirstShipAddress()
        'this will put the very first ship address on the screen when called - DO NOT DELETE THIS SECTION
        If IsNothing(_browseShipLocation) Then Exit Sub
        txtShipNum.Text = _browseShipLocation(0)
        Dim SRow As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)
        If Not SRow Is Nothing Then
            txtBrowseShip.Text = SRow.Item("ShipText").ToString
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub

    Private Sub DisplayLastShipAddress()
        'this will put the very last ship address on the screen when called
        If IsNothing(_browseShipLocation) Then Exit Sub

        Dim depth As Integer = UBound(_browseShipLocation)

        txtShipNum.Text = _browseShipLocation(depth)
        Dim SRow As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)
        If Not SRow Is Nothing Then
            txtBrowseShip.Text = SRow.Item("ShipText").ToString
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub


    ''' <summary>
    ''' Same position search as the address browser, keyed on txtShipNum. A key that is not found is
    ''' treated as index 0, and the last entry stays put.
    ''' </summary>
    Private Sub DisplayNextShipAddress()
        'this will put the very next ship address on the screen when called
        If IsNothing(_browseShipLocation) Then Exit Sub

        Dim currrec As Integer = 0
        Dim ub As Integer = UBound(_browseShipLocation)
        Dim StartRec As Integer = 0
        For currrec = 0 To ub
            If _browseShipLocation(currrec) = txtShipNum.Text Then
                StartRec = currrec
                Exit For
            End If
        Next currrec

        If StartRec < ub Then
            txtShipNum.Text = _browseShipLocation(StartRec + 1)
            Dim SRow As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)
            If Not SRow Is Nothing Then
                txtBrowseShip.Text = SRow.Item("ShipText").ToString
            End If
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub


    ''' <summary>
    ''' Steps back one ship location. At the first entry, or with an unknown key, the display is
    ''' unchanged.
    ''' </summary>
    Private Sub DisplayPreviousShipAddress()
        'this will put the previous ship address on the screen when called
        If IsNothing(_browseShipLocation) Then Exit Sub
        Dim currrec As Integer = 0
        Dim ub As Integer = UBound(_browseShipLocation)
        Dim StartRec As Integer = 0

        For currrec = 0 To ub
            If _browseShipLocation(currrec) = txtShipNum.Text Then
                StartRec = currrec
                Exit For
            End If
        Next currrec

        If StartRec > 0 Then
            txtShipNum.Text = _browseShipLocation(StartRec - 1)
            Dim SRow As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)
            If Not SRow Is Nothing Then
                txtBrowseShip.Text = SRow.Item("ShipText").ToString
            End If
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub

#End Region

#Region "Browse Beg/End Message Addresses"

    ''' <summary>
    ''' Beginning and ending messages share the _browseMessages array and the _dtMessages table,
    ''' whose "Text" column holds the message text. Each side keeps its own position in its own ID
    ''' textbox (txtBegID or txtEndID), so the two browse independently over the same list.
    ''' </summary>
    Private Sub DisplayFirstBegMessage()
        'this will put the very first Beg Message on the screen when called
        If IsNothing(_browseMessages) Then Exit Sub
        txtBegID.Text = _browseMessages(0)
        Dim MesRow As DataRow = _dtMessages.Rows.Find(txtBegID.Text)
        If Not MesRow Is Nothing Then
            txtBegText.Text = MesRow.Item("Text").ToString
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()
    End Sub

    Private Sub DisplayLastBegMessage()
        'this will put the very last Beg Message on the screen when called
        If IsNothing(_browseMessages) Then Exit Sub

        Dim depth As Integer = UBound(_browseMessages)

        txtBegID.Text = _browseMessages(depth)
        Dim MesRow As DataRow = _dtMessages.Rows.Find(txtBegID.Text)
        If Not MesRow Is Nothing Then
            txtBegText.Text = MesRow.Item("Text").ToString
        End If


        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub


    ''' <summary>
    ''' Searches for txtBegID in the shared array and advances one entry. If the ID is not found,
    ''' this starts from index 0, and the last entry does not move.
    ''' </summary>
    Private Sub DisplayNextBegMessage()
        'this will put the very next Beg Message on the screen when called
        If IsNothing(_browseMessages) Then Exit Sub

        Dim currrec As Integer = 0
        Dim ub As Integer = UBound(_browseMessages)
        Dim StartRec As Integer = 0

        For currrec = 0 To ub
            If _browseMessages(currrec) = txtBegID.Text Then
                StartRec = currrec
                Exit For
            End If
        Next currrec

        If StartRec < ub Then
            txtBegID.Text = _browseMessages(StartRec + 1)
            Dim MesRow As DataRow = _dtMessages.Rows.Find(txtBegID.Text)
            If Not MesRow Is Nothing Then
                txtBegText.Text = MesRow.Item("Text").ToString
            End If
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Steps back one beginning message. The first entry, or an unknown ID, leaves the display as
    ''' it is.
    ''' </summary>
    Private Sub DisplayPreviousBegMessage()

        'this will put the previous Beg Message on the screen when called
        If IsNothing(_browseMessages) Then Exit Sub

        Dim currrec As Integer = 0
        Dim ub As Integer = UBound(_browseMessages)
        Dim StartRec As Integer = 0

        For currrec = 0 To ub
            If _browseMessages(currrec) = txtBegID.Text Then
                StartRec = currrec
                Exit For
            End If
        Next currrec

        If StartRec > 0 Then
            txtBegID.Text = _browseMessages(StartRec - 1)
            Dim MesRow As DataRow = _dtMessages.Rows.Find(txtBegID.Text)
            If Not MesRow Is Nothing Then
                txtBegText.Text = MesRow.Item("Text").ToString
            End If
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Same as the beginning-message browser, but reads and writes txtEndID and txtEndText.
    ''' </summary>
    Private Sub DisplayFirstEndMessage()
        'this will put the very first End Message on the screen when called
        If IsNothing(_browseMessages) Then Exit Sub
        txtEndID.Text = _browseMessages(0)
        Dim MesRow As DataRow = _dtMessages.Rows.Find(txtEndID.Text)
        If Not MesRow Is Nothing Then
            txtEndText.Text = MesRow.Item("Text").ToString
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub

    Private Sub DisplayLastEndMessage()

        'this will put the very last End Message on the screen when called
        If IsNothing(_browseMessages) Then Exit Sub

        Dim depth As Integer = UBound(_browseMessages)

        txtEndID.Text = _browseMessages(depth)
        Dim MesRow As DataRow = _dtMessages.Rows.Find(txtEndID.Text)
        If Not MesRow Is Nothing Then
            txtEndText.Text = MesRow.Item("Text").ToString
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub


    ''' <summary>
    ''' Advances the ending message from the position of txtEndID. An unknown ID counts as index 0.
    ''' </summary>
    Private Sub DisplayNextEndMessage()

        'this will put the very next End Message on the screen when called
        If IsNothing(_browseMessages) Then Exit Sub

        Dim currrec As Integer = 0
        Dim ub As Integer = UBound(_browseMessages)
        Dim StartRec As Integer = 0

        For currrec = 0 To ub
            If _browseMessages(currrec) = txtEndID.Text Then
                StartRec = currrec
                Exit For
            End If
        Next currrec

        If StartRec < ub Then
            txtEndID.Text = _browseMessages(StartRec + 1)
            Dim MesRow As DataRow = _dtMessages.Rows.Find(txtEndID.Text)
            If Not MesRow Is Nothing Then
                txtEndText.Text = MesRow.Item("Text").ToString
            End If
        End If

        'turn off/on the array browse arrows as needed
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Steps back one ending message. Index 0 and unknown IDs change nothing.
    ''' </summary>
    Private Sub DisplayPreviousEndMessage()
        'this will put the previous End Message on the screen when called
        If IsNothing(_browseMessages) Then Exit Sub

        Dim currrec As Integer = 0
        Dim ub As Integer = UBound(_browseMessages)
        Dim StartRec As Integer = 0

        For currrec = 0 To ub
            If _browseMessages(currrec) = txtEndID.Text Then
                StartRec = currrec
                Exit For
            End If
        Next currrec

        If StartRec > 0 Then
            txtEndID.Text = _browseMessages(StartRec - 1)
            Dim MesRow As DataRow = _dtMessages.Rows.Find(txtEndID.Text)
            If Not MesRow Is Nothing Then
                txtEndText.Text = MesRow.Item("Text").ToString
            End If
        End If
        'turn off/on the array browse arrows as needed
        EnableDisableFields()
    End Sub
#End Region

    ''' <summary>
    ''' Runs on a worker thread and polls the lookup's returned vendor every 100 ms. The loop ends
    ''' only when the value is non-blank or an exception occurs, and any exception ends the worker
    ''' silently. The address number is read in the same pass as the vendor number, so both values
    ''' come from the same poll.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Wait until the vendor lookup updates a value, long running task...
        Try
            Dim VendorNumber As String = ""
            Dim VendorAddressNumber As String = ""

            Do While VendorNumber.Trim.Length <= 0
                VendorNumber = VendorLookupWrapper.VendorReturned
                VendorAddressNumber = VendorLookupWrapper.VendorAddressNumber
                Thread.Sleep(100)
            Loop

            UpdateVendor(VendorNumber, VendorAddressNumber)

        Catch ex As Exception

        End Try
    End Sub

    ' Uses thread marshalling to return the value of the vendor
    Private Sub UpdateVendor(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)
        ' BeginInvoke posts UpdateVendorNumber to the form's UI thread and returns at once, so the
        ' worker finishes without waiting for the form to update.
        Dim GetVendorNumberDelegate As New UpdateVendorTextDelegate(AddressOf UpdateVendorNumber)

        Me.BeginInvoke(GetVendorNumberDelegate, VendorNumber, VendorAddressNumber)
        Application.DoEvents()

    End Sub

    ' Callee from thread...utilizes thread marshalling from the UpdateVendor Method to call
    ' this member in the thread space of the main thread
    Private Sub UpdateVendorNumber(ByVal VendorNumber As String,
                                   ByVal VendorAddressNumber As String)

        ' A vendor returned while the form has no record loaded is discarded.
        If Mode = DATA_FORM_MODE.NoRecords_MODE Then Exit Sub

        txtVendor.Clear()

        Try

            ' Mid keeps six characters starting at the third (1-based) and drops the first two, so
            ' "01000123" becomes "000123". Assigning Text raises TextChanged, which marks the form
            ' dirty, but Validated does not run, so the addresses are reloaded directly below.
            txtVendor.Text = Mid(VendorNumber, 3, 6)

            VendorAddresses()

            GetAdditionalAddress()

            ' This must follow GetAdditionalAddress, because it searches the combo items that
            ' GetAdditionalAddress just rebuilt. A returned address number not in the list falls
            ' back to the main address.
            SelectVendorAddressNumber(VendorAddressNumber)

            ' Clears the ship percent and then refills it from the newly loaded _Vendor, the same
            ' way txtVendor_Validated does.
            txtShipPercent.Text = ""
            If Not IsNothing(_Vendor.ShipPct) Then
                txtShipPercent.Text = _Vendor.ShipPct
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Delegates restoring this form's saved settings to the shared SaveCustomSettings helper.
    ''' </summary>
    Private Sub LoadSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me,
                                                                 948, 699, "")
    End Sub

    ''' <summary>
    ''' Delegates saving this form's settings to the same helper that LoadSettings uses.
    ''' </summary>
    Private Sub SaveSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

#End Region

End Class
