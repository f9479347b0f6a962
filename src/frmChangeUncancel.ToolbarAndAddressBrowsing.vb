' Handles the change-order form's toolbar, menu and field events. Edits to the form's fields set
' _IsDirty, and the toolbar and menu can save, close, print and open the change history. Four
' browsers, for additional vendor addresses, shipping locations, beginning messages and ending
' messages, step First/Previous/Next/Last through a key array, show the matching text and then
' call EnableDisableFields. A vendor typed into txtVendor or picked in the external vendor lookup
' reloads addresses through VendorAddresses and GetAdditionalAddress and refreshes the ship
' percent. The lookup result is polled on BackgroundWorker1 and handed back to the UI thread with
' BeginInvoke.
Partial Public Class frmChangeUncancel
    Inherits System.Windows.Forms.Form

#Region "Module Variables"
#End Region

    ''' <summary>
    ''' The first two characters of the item text are the address number. "00" is the main address,
    ''' so the alternate box is cleared. Any other prefix is used as the key into
    ''' CurrVendorAddtlAddresses. For example, "03-12 Elm St" looks up key "03" and sets the tab to
    ''' "Additional (03)". Errors such as text under two characters or a missing key are swallowed,
    ''' and EnableDisableFields still runs.
    ''' </summary>
    Private Sub cboAddressNum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAddressNum.SelectedIndexChanged
        _IsDirty = True
        Try
            If cboAddressNum.Text.Substring(0, 2) = "00" Then
                txtAltAddress.Text = ""
                tabExtraAdd.Text = "Additional"
            Else
                txtAltAddress.Text = CurrVendorAddtlAddresses(cboAddressNum.Text.Substring(0, 2)).FormattedAddress
                tabExtraAdd.Text = "Additional (" & cboAddressNum.Text.Substring(0, 2) & ")"
            End If

        Catch ex As Exception
            'nothing right now
        End Try
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' This handler and the fifteen below it, up to tsLastEnd, only forward to the matching Display
    ''' method. All position logic lives in those methods.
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
    ''' The focus-time value lets Validated skip the server reload when the vendor number did not
    ''' really change.
    ''' </summary>
    Private Sub txtVendor_GotFocus(sender As Object, e As EventArgs) Handles txtVendor.GotFocus
        _VendorFieldValue = txtVendor.Text
    End Sub

    Private Sub txtVendor_Validated(sender As Object, e As EventArgs) Handles txtVendor.Validated
        'If we have a vendor number, pad it with zeros.
        If txtVendor.Text.Trim <> "" Then
            ' A short number is zero-padded to six characters, so "42" becomes "000042". Longer
            ' text is left as is.
            txtVendor.Text = txtVendor.Text.PadLeft(6, "0"c)
        End If
        'Get the vendors addresses again.
        If _VendorFieldValue <> txtVendor.Text Then
            ' The comparison is made after padding, so typing "42" over a stored "000042" causes
            ' no reload.
            VendorAddresses()
            GetAdditionalAddress()

            'Get the ship pct. from glbvendor. Set if not null.
            txtShipPercent.Text = ""
            ' The ship percent is cleared first, so a vendor without one does not keep the
            ' previous vendor's value.
            If Not IsNothing(_Vendor.ShipPct) Then
                txtShipPercent.Text = _Vendor.ShipPct
            End If
        End If
    End Sub

    ''' <summary>
    ''' Bring up the vendor lookup screen.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnVendorLookup_Click(sender As Object, e As EventArgs) Handles btnVendorLookup.Click

        ' The settings on VendorLookupWrapper are shared, so session, port, district, year and
        ' site are all set before InitLookup. The lookup then opens without blocking, and
        ' BackgroundWorker1 polls it for the chosen vendor. The growing dots in the status text
        ' show progress between the slower steps.
        Try
            DisplayStatus("Loading vendor lookup..")
            _SSManager.setStatusMessage("Loading vendor lookup..")
            _SSManager.MessagePanel.Visible = True

            Cursor.Current = Cursors.WaitCursor
            ' DoEvents lets the wait cursor and the status message paint before the wrapper calls
            ' that follow.
            Application.DoEvents()

            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.SessionID = TELTANORSystem.TELTANORNetBase.TELTANORClass.SessionID
            DisplayStatus("Loading vendor lookup....")
            _SSManager.setStatusMessage("Loading vendor lookup....")
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.VendorServerPort = TELTANORSystem.TELTANORNetBase.TELTANORClass.Port
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.UserDI = CurrentCO.District
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.UserYR = CurrentCO.Year
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.UserSite = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite

            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.DATAName = "VendorList0"
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.DontReturnVendor = False
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.VendorMaint = False
            ' Address return is requested so the poller can also read VendorAddressNumber and
            ' preselect that address.
            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.ReturnVendorAddress = True

            DisplayStatus("Loading vendor lookup......")
            _SSManager.setStatusMessage("Loading vendor lookup......")
            Dim retcode As Integer
            retcode = TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.InitLookup()
            DisplayStatus("Loading vendor lookup........")
            _SSManager.setStatusMessage("Loading vendor lookup........")
            ' A nonzero return code means another lookup window is already open, so the handler
            ' leaves without showing a second one.
            If retcode <> 0 Then
                MsgBox("TELTANORVendorLookup is currently in use - Please close current TELTANORVendorLookup screen")
                Exit Sub
            End If

            _SSManager.clearStatusMessage()

            TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.ShowLookUp(Nothing)

            ' RunWorkerAsync throws if the worker is already running, so a poller left from an
            ' earlier lookup is reused rather than restarted.
            If BackgroundWorker1.IsBusy <> True Then
                ' Start the asynchronous operation.
                BackgroundWorker1.RunWorkerAsync()
            End If


            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            _SSManager.clearStatusMessage()
            MsgBox("Unable to load the vendor lookup: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This and the similar handlers below only set _IsDirty. Date pickers handle both TextChanged
    ''' and ValueChanged, so an edit by typing or by the calendar both count.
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

    Private Sub txtVendor_TextChanged(sender As Object, e As EventArgs) Handles txtVendor.TextChanged
        _IsDirty = True
    End Sub

    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click, mnuSave.Click
        ' The wait cursor acts as a re-entrancy guard, so a click during a running save is
        ' ignored. Errors from SaveData are swallowed, and Finally always restores the cursor.
        If Not Me.Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                SaveData(False)
            Catch ex As Exception

            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click
        Close()
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

    Private Sub tsbPrintScreen_Click(sender As Object, e As EventArgs) Handles tsbPrintScreen.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub tslChangeOrder_Click(sender As Object, e As EventArgs) Handles tslChangeOrder.Click
        ' District is padded to three digits, so "7" becomes "007", and the year goes through
        ' GetFourDigitYear. Using disposes the dialog even if ShowDialog throws, and that
        ' exception is ignored.
        Using frm As New frmChangeHistory(CurrentCO.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentCO.Year), CurrentCO.PONumber, CurrentCO.ReqNumber)
            Try
                frm.ShowDialog(Me)
            Catch ex As Exception

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Selects the combo item whose first two characters equal vad. "00" and Nothing both map to
    ''' index 0, the main address, which GetAdditionalAddress always adds first. Other values are
    ''' searched from index 1. For example, "02" selects the item that starts "02-" and returns at
    ''' once.
    ''' </summary>
    Private Sub SelectVendorAddressNumber(ByVal vad As String)
        Try
            Dim cbo As TELTANORSystem.GUI.Controls.TELTANORComboBox = Me.cboAddressNum
            If cbo.ListCount > 0 Then
                'If this one is 00, select that item - it's always the first one.
                If vad = "00" Then
                    cbo.SelectedIndex = 0
                Else
                    If vad IsNot Nothing Then
                        For i As Integer = 1 To cbo.ListCount - 1
                            If cbo.List(i).ToString.Substring(0, 2) = vad Then
                                cbo.SelectedIndex = i
                                ' Exit Sub inside the Try also skips the fallback block below.
                                Exit Sub
                            End If
                        Next
                    Else
                        cbo.SelectedIndex = 0
                    End If
                End If
            End If
        Catch ex As Exception
            'nothing right now
        End Try

        ' Reached when there is no match, an empty list or an error, so the selection falls back
        ' to the main address.
        Try
            cboAddressNum.SelectedIndex = 0
        Catch ex As Exception
            'nothing right now
        End Try

    End Sub

#Region "Additional Address Display"
    ''' <summary>
    ''' Resets all additional-address state, fetches the records for the user's district and the
    ''' vendor in txtVendor, and rebuilds cboAddressNum. The main address comes first as "00", then
    ''' one item per record. When there are no extra addresses, it disables every browse and return
    ''' control and stops. Otherwise it fills _browseAddtlAddresses and shows the first address.
    ''' </summary>
    Private Sub GetAdditionalAddress()
        CurrVendorAddtlAddresses = Nothing
        ' ReDim leaves a one-element array. The Display methods check VendorHasAddtlAddresses
        ' rather than the array's length.
        ReDim _browseAddtlAddresses(0)
        Me.txtBrowseAddress.Text = ""
        Me.txtAddNum.Text = ""

        Dim vendAddress = GlobalServerCalls.GetVendorAddtlAddressRecords(EntryPoint._MySocketProxy, New GlobalServerCalls.GetVendorAddtlAddressRecordParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, txtVendor.Text, Nothing))

        CurrVendorAddtlAddresses = vendAddress

        Me.cboAddressNum.Clear()
        ' The main address is built from _Vendor.Addr1, so _Vendor must already hold the current
        ' vendor when this runs.
        Me.cboAddressNum.AddItem("00" & "-" & _Vendor.Addr1, "00")

        Try
            cboAddressNum.SelectedIndex = 0

        Catch ex As Exception
            'nothing right now
        End Try
        If VendorHasAddtlAddresses() = False Then
            mnuReturnAddr.Enabled = False
            tsReturnAdd.Enabled = False
            tsFirstAdd.Enabled = False
            tsPrevAdd.Enabled = False
            tsNextAdd.Enabled = False
            tsLastAdd.Enabled = False
            Exit Sub
        End If

        Dim count As Integer = 0
        For Each addr In CurrVendorAddtlAddresses
            ' ReDim Preserve grows the array by one on each pass, and the first pass reuses slot
            ' 0. The array order follows the enumeration order of CurrVendorAddtlAddresses.
            ReDim Preserve _browseAddtlAddresses(count)
            _browseAddtlAddresses(count) = addr.Key
            count = count + 1
            Dim cnt As String = count.ToString.PadLeft(2, "0")
            ' The item text shows the zero-padded key, but the item value is the running position.
            ' For keys "1" and "5", the texts are "01-…" and "05-…" and the values are "01" and
            ' "02".
            Me.cboAddressNum.AddItem(addr.Key.PadLeft(2, "0") & "-" & addr.Value.VendorAddress1, cnt)
        Next

        DisplayFirstVendorAddress()
    End Sub

    ''' <summary>
    ''' txtAddNum holds the key now shown. Next and Previous search the browse array for that key to
    ''' find their position. The text layout is "Addr/Type", then "Desc", a blank line and the
    ''' formatted address.
    ''' </summary>
    Private Sub DisplayFirstVendorAddress()
        If VendorHasAddtlAddresses() = True Then

            Me.txtAddNum.Text = _browseAddtlAddresses(0)
            Dim addr As String = "Addr: " & _browseAddtlAddresses(0)
            addr = addr & "   Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).Type
            Dim addr2 As String = "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).Comment
            Me.txtBrowseAddress.Text = addr & vbNewLine & addr2 & vbNewLine & vbNewLine & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).FormattedAddress
            EnableDisableFields()
        End If
    End Sub

    ''' <summary>
    ''' UBound gives the last slot, so three keys give index 2.
    ''' </summary>
    Private Sub DisplayLastVendorAddress()
        Dim idx As Integer
        If VendorHasAddtlAddresses() = True Then
            idx = UBound(_browseAddtlAddresses)

            Me.txtAddNum.Text = _browseAddtlAddresses(idx)
            Dim addr As String = "Addr: " & _browseAddtlAddresses(idx)
            addr = addr & "  Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(idx)).Type
            Dim addr2 As String = "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(idx)).Comment
            Me.txtBrowseAddress.Text = addr & vbNewLine & addr2 & vbNewLine & vbNewLine & CurrVendorAddtlAddresses(_browseAddtlAddresses(idx)).FormattedAddress
            EnableDisableFields()
        End If
    End Sub

    ''' <summary>
    ''' A linear search finds the current key's slot. If the key is not found, currIdx stays 0 and
    ''' Next moves to slot 1. At the last slot nothing changes, but EnableDisableFields still runs.
    ''' With three keys, slot 1 moves to 2 and slot 2 stays at 2.
    ''' </summary>
    Private Sub DisplayNextVendorAddress()
        If VendorHasAddtlAddresses() = True Then

            Dim newIdx As Integer = 0
            Dim currIdx As Integer = 0
            Dim maxIdx As Integer = UBound(_browseAddtlAddresses)
            Dim i As Integer
            'Get the current index
            For i = 0 To maxIdx
                If _browseAddtlAddresses(i) = Me.txtAddNum.Text Then
                    currIdx = i
                    Exit For
                End If
            Next
            If currIdx >= maxIdx Then
                newIdx = currIdx
            Else
                newIdx = currIdx + 1
                Me.txtAddNum.Text = _browseAddtlAddresses(newIdx)
                Dim addr As String = "Addr: " & _browseAddtlAddresses(newIdx)
                addr = addr & "  Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(newIdx)).Type
                Dim addr2 As String = "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(newIdx)).Comment
                Me.txtBrowseAddress.Text = addr & vbNewLine & addr2 & vbNewLine & vbNewLine & CurrVendorAddtlAddresses(_browseAddtlAddresses(newIdx)).FormattedAddress
            End If
            EnableDisableFields()
        End If
    End Sub

    ''' <summary>
    ''' This mirrors Next. At slot 0, or when the key is not found, the display stays put. Otherwise
    ''' it moves back one slot, so slot 2 becomes 1.
    ''' </summary>
    Private Sub DisplayPreviousVendorAddress()
        If VendorHasAddtlAddresses() = True Then

            Dim newIdx As Integer = 0
            Dim currIdx As Integer = 0
            Dim maxIdx As Integer = UBound(_browseAddtlAddresses)
            Dim i As Integer
            'Get the current index
            For i = 0 To maxIdx
                If _browseAddtlAddresses(i) = Me.txtAddNum.Text Then
                    currIdx = i
                    Exit For
                End If
            Next
            If currIdx <= 0 Then
                newIdx = 0
            Else
                newIdx = currIdx - 1
                Me.txtAddNum.Text = _browseAddtlAddresses(newIdx)
                Dim addr As String = "Addr: " & _browseAddtlAddresses(newIdx)
                addr = addr & "  Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(newIdx)).Type
                Dim addr2 As String = "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(newIdx)).Comment
                Me.txtBrowseAddress.Text = addr & vbNewLine & addr2 & vbNewLine & vbNewLine & CurrVendorAddtlAddresses(_browseAddtlAddresses(newIdx)).FormattedAddress
            End If
            EnableDisableFields()
        End If
    End Sub
#End Region

#Region "Shipping Location Display"
    ''' <summary>
    ''' Returns when the shipping browse array was never loaded. Rows.Find searches by the primary
    ''' key of _dtShippingAddress, and the text box is only updated when a row is found.
    ''' </summary>
    Private Sub DisplayFirstShipAddress()
        If _browseShipLocation Is Nothing Then Exit Sub

        'get first ship address
        Me.txtShipNum.Text = _browseShipLocation(0)

        Dim currRow As DataRow = _dtShippingAddress.Rows.Find(Me.txtShipNum.Text)
        If currRow Is Nothing = False Then Me.txtBrowseShip.Text = currRow.Item("ShipText").ToString

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Shows the shipping location in the last slot of _browseShipLocation.
    ''' </summary>
    Private Sub DisplayLastShipAddress()
        Dim idx As Integer
        If _browseShipLocation Is Nothing Then Exit Sub

        idx = UBound(_browseShipLocation)

        Me.txtShipNum.Text = _browseShipLocation(idx)
        Dim currRow As DataRow = _dtShippingAddress.Rows.Find(Me.txtShipNum.Text)
        If currRow Is Nothing = False Then Me.txtBrowseShip.Text = currRow.Item("ShipText").ToString
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Finds the current slot from txtShipNum. At the last slot it does not move, and an unknown
    ''' number is treated as slot 0.
    ''' </summary>
    Private Sub DisplayNextShipAddress()
        If _browseShipLocation Is Nothing Then Exit Sub

        Dim newIdx As Integer = 0
        Dim currIdx As Integer = 0
        Dim maxIdx As Integer = UBound(_browseShipLocation)
        Dim i As Integer
        'Get the current index
        For i = 0 To maxIdx
            If _browseShipLocation(i) = Me.txtShipNum.Text Then
                currIdx = i
                Exit For
            End If
        Next
        If currIdx >= maxIdx Then
            newIdx = currIdx
        Else
            newIdx = currIdx + 1
            Me.txtShipNum.Text = _browseShipLocation(newIdx)
            Dim currRow As DataRow = _dtShippingAddress.Rows.Find(Me.txtShipNum.Text)
            If currRow Is Nothing = False Then Me.txtBrowseShip.Text = currRow.Item("ShipText").ToString
        End If
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Moves back one slot. At slot 0, or for an unknown number, it stays put.
    ''' </summary>
    Private Sub DisplayPreviousShipAddress()
        If _browseShipLocation Is Nothing Then Exit Sub

        Dim newIdx As Integer = 0
        Dim currIdx As Integer = 0
        Dim maxIdx As Integer = UBound(_browseShipLocation)
        Dim i As Integer
        'Get the current index
        For i = 0 To maxIdx
            If _browseShipLocation(i) = Me.txtShipNum.Text Then
                currIdx = i
                Exit For
            End If
        Next
        If currIdx <= 0 Then
            newIdx = 0
        Else
            newIdx = currIdx - 1
            Me.txtShipNum.Text = _browseShipLocation(newIdx)
            Dim currRow As DataRow = _dtShippingAddress.Rows.Find(Me.txtShipNum.Text)
            If currRow Is Nothing = False Then Me.txtBrowseShip.Text = currRow.Item("ShipText").ToString
        End If
        EnableDisableFields()
    End Sub
#End Region

#Region "Message Number for Beginning Comments Display"
    ''' <summary>
    ''' The beginning and ending browsers share _browseMessages and _dtMessages. Each keeps its own
    ''' position in txtBegID or txtEndID, so the two move independently.
    ''' </summary>
    Private Sub DisplayFirstBegMessage()
        If _browseMessages Is Nothing Then Exit Sub

        Me.txtBegID.Text = _browseMessages(0)

        Dim currRow As DataRow = _dtMessages.Rows.Find(Me.txtBegID.Text)
        If currRow Is Nothing = False Then Me.txtBegText.Text = currRow.Item("Text").ToString

        EnableDisableFields()
    End Sub


    ''' <summary>
    ''' Shows the last message number and its "Text" column in the beginning box.
    ''' </summary>
    Private Sub DisplayLastBegMessage()
        Dim idx As Integer
        If _browseMessages Is Nothing Then Exit Sub

        idx = UBound(_browseMessages)

        Me.txtBegID.Text = _browseMessages(idx)
        Dim currRow As DataRow = _dtMessages.Rows.Find(Me.txtBegID.Text)
        If currRow Is Nothing = False Then Me.txtBegText.Text = currRow.Item("Text").ToString
        EnableDisableFields()
    End Sub


    ''' <summary>
    ''' Moves forward one slot from the number in txtBegID and stops at the last slot.
    ''' </summary>
    Private Sub DisplayNextBegMessage()
        If _browseMessages Is Nothing Then Exit Sub
        Dim newIdx As Integer = 0
        Dim currIdx As Integer = 0
        Dim maxIdx As Integer = UBound(_browseMessages)
        Dim i As Integer
        'Get the current index
        For i = 0 To maxIdx
            If _browseMessages(i) = Me.txtBegID.Text Then
                currIdx = i
                Exit For
            End If
        Next
        If currIdx >= maxIdx Then
            newIdx = currIdx
        Else
            newIdx = currIdx + 1
            Me.txtBegID.Text = _browseMessages(newIdx)
            Dim currRow As DataRow = _dtMessages.Rows.Find(Me.txtBegID.Text)
            If currRow Is Nothing = False Then Me.txtBegText.Text = currRow.Item("Text").ToString
        End If
        EnableDisableFields()
    End Sub


    ''' <summary>
    ''' Moves back one slot from the number in txtBegID and stops at slot 0.
    ''' </summary>
    Private Sub DisplayPreviousBegMessage()
        If _browseMessages Is Nothing Then Exit Sub
        Dim newIdx As Integer = 0
        Dim currIdx As Integer = 0
        Dim maxIdx As Integer = UBound(_browseMessages)
        Dim i As Integer
        'Get the current index
        For i = 0 To maxIdx
            If _browseMessages(i) = Me.txtBegID.Text Then
                currIdx = i
                Exit For
            End If
        Next
        If currIdx <= 0 Then
            newIdx = 0
        Else
            Dim currRow As DataRow
            newIdx = currIdx - 1
            Me.txtBegID.Text = _browseMessages(newIdx)
            currRow = _dtMessages.Rows.Find(Me.txtBegID.Text)
            If currRow Is Nothing = False Then Me.txtBegText.Text = currRow.Item("Text").ToString
        End If
        EnableDisableFields()
    End Sub
#End Region

#Region "Message Number for Ending Comments Display"
    ''' <summary>
    ''' Uses the same message list as the beginning browser but writes to txtEndID and txtEndText.
    ''' </summary>
    Private Sub DisplayFirstEndMessage()
        If _browseMessages Is Nothing Then Exit Sub

        Me.txtEndID.Text = _browseMessages(0)

        Dim currRow As DataRow = _dtMessages.Rows.Find(Me.txtEndID.Text)
        If currRow Is Nothing = False Then Me.txtEndText.Text = currRow.Item("Text").ToString

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Shows the last message number in the ending box.
    ''' </summary>
    Private Sub DisplayLastEndMessage()
        Dim idx As Integer
        If _browseMessages Is Nothing Then Exit Sub

        idx = UBound(_browseMessages)

        Me.txtEndID.Text = _browseMessages(idx)
        Dim currRow As DataRow = _dtMessages.Rows.Find(Me.txtEndID.Text)
        If currRow Is Nothing = False Then Me.txtEndText.Text = currRow.Item("Text").ToString
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Moves forward one slot from the number in txtEndID and stops at the last slot.
    ''' </summary>
    Private Sub DisplayNextEndMessage()
        If _browseMessages Is Nothing Then Exit Sub

        Dim newIdx As Integer = 0
        Dim currIdx As Integer = 0
        Dim maxIdx As Integer = UBound(_browseMessages)
        Dim i As Integer
        'Get the current index
        For i = 0 To maxIdx
            If _browseMessages(i) = Me.txtEndID.Text Then
                currIdx = i
                Exit For
            End If
        Next
        If currIdx >= maxIdx Then
            newIdx = currIdx
        Else
            newIdx = currIdx + 1
            Me.txtEndID.Text = _browseMessages(newIdx)
            Dim currRow As DataRow = _dtMessages.Rows.Find(Me.txtEndID.Text)
            If currRow Is Nothing = False Then Me.txtEndText.Text = currRow.Item("Text").ToString
        End If
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Moves back one slot from the number in txtEndID and stops at slot 0.
    ''' </summary>
    Private Sub DisplayPreviousEndMessage()
        If _browseMessages Is Nothing Then Exit Sub

        Dim newIdx As Integer = 0
        Dim currIdx As Integer = 0
        Dim maxIdx As Integer = UBound(_browseMessages)
        Dim i As Integer
        'Get the current index
        For i = 0 To maxIdx
            If _browseMessages(i) = Me.txtEndID.Text Then
                currIdx = i
                Exit For
            End If
        Next
        If currIdx <= 0 Then
            newIdx = 0
        Else
            newIdx = currIdx - 1
            Me.txtEndID.Text = _browseMessages(newIdx)
            Dim currRow As DataRow = _dtMessages.Rows.Find(Me.txtEndID.Text)
            If currRow Is Nothing = False Then Me.txtEndText.Text = currRow.Item("Text").ToString
        End If
        EnableDisableFields()
    End Sub
#End Region

    ''' <summary>
    ''' Runs on the worker thread. It polls the lookup every 100 ms until VendorReturned is
    ''' non-blank, reading the address number in the same pass. The loop has no timeout, so the
    ''' worker stays busy until a vendor is returned.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            'This does threading as well
            Dim VendorNumber As String = ""
            Dim VendorAddressNumber As String = ""
            Do While VendorNumber.Trim.Length <= 0
                VendorNumber = TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.VendorReturned
                VendorAddressNumber = TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.VendorAddressNumber
                System.Threading.Thread.Sleep(100)
            Loop
            ' This is the only exit from the loop. Errors anywhere in the poll are swallowed.
            UpdateVendor(VendorNumber, VendorAddressNumber)

        Catch ex As Exception
            'nothing right now
        End Try
    End Sub

    Private Sub UpdateVendor(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)
        ' Controls may only be touched on the UI thread, so BeginInvoke queues UpdateVendorNumber
        ' there and returns without waiting for it.
        Me.BeginInvoke(New UpdateVendorTextDelegate(AddressOf UpdateVendorNumber), VendorNumber, VendorAddressNumber)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread with the lookup result. It does nothing when Mode is UNUSED_MODE.
    ''' Unlike txtVendor_Validated, it reloads the addresses every time and then preselects the
    ''' address the lookup returned.
    ''' </summary>
    Private Sub UpdateVendorNumber(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)

        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.UNUSED_MODE Then Exit Sub
        txtVendor.Clear()

        Try
            ' Mid takes six characters starting at position 3, so "01000042" becomes "000042".
            txtVendor.Text = Mid(VendorNumber, 3, 6)

            'Get the vendors addresses again.
            VendorAddresses()
            GetAdditionalAddress()
            ' This must follow GetAdditionalAddress, which rebuilds the combo items being
            ' searched.
            SelectVendorAddressNumber(VendorAddressNumber)

            'Get the ship pct. from glbvendor. Set if not null.
            txtShipPercent.Text = ""
            If Not IsNothing(_Vendor.ShipPct) Then
                txtShipPercent.Text = _Vendor.ShipPct
            End If
        Catch ex As Exception
            'nothing right now
        End Try
    End Sub

    Private Sub LoadSettings()
        ' Restores saved form settings. SaveSettings below writes them back with the same final
        ' argument.
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 948, 699, "")
    End Sub

    Private Sub SaveSettings()
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

End Class
