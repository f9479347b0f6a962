' Applies user-preset defaults to a requisition form's controls and opens an item dialog and a PO
' quick view from it. It also runs an external GL account lookup whose result a background worker
' polls for and hands back to the UI thread for the grid. It then lets the user page through
' vendor additional addresses, ship-to locations and beginning messages. Browsing works on key
' arrays (_browseAddtlAddresses, _browseShipLocation, _browseMessages), with the current key held
' in a text box. For vendor addresses, GetAdditionalAddress must fill CurrVendorAddtlAddresses and
' _browseAddtlAddresses before any Display*VendorAddress method is useful.
#Region "Imports"

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Resources
Imports System.Threading
Imports ZalvaLio.GlobalServerCalls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Data
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.Masterfiles.Finance

#End Region

Partial Public Class frmRQInspect
    Inherits Form

#Region "Control Methods"


    ''' <summary>
    ''' Each preset goes in its own Try so that a value missing from a combo's list does not stop
    ''' the later defaults. The order matters: site is set before ClearSiteOnAdd can blank it, and
    ''' shipping then copies txtSite, so it sees the final site value.
    ''' </summary>
    Private Sub LoadDefaultValues()

        '*** Load Warehouse
        If _USERSEC_PXENCM.WarehouseProcessing Then
            ' The warehouse preset applies only when warehouse processing and the POStores link
            ' are both on and the user is not a remote entry user. GoToItemsScreen repeats this
            ' same three-level test.
            If _USERSEC_PXENCD.QCCAllowPOStoresLink Then
                If Not _USERSEC_GUIPURCH.RemoteEntryUser Then

                    'Load Warehouse
                    If _USERSEC_PXENCM.WarehousePreset.Trim() <> "" Then
                        Try
                            cboWarehouse.SelectedValue = _USERSEC_PXENCM.WarehousePreset
                        Catch excp As Exception
                        End Try
                    End If

                End If
            End If
        End If

        '*** Load Buyer
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add Then
            If _USERSEC_PXENCM.PresetBuyerCode.Trim <> "" Then
                Try
                    ' The buyer code is upper-cased for both the combo and the text box, so the
                    ' two stay identical.
                    cboBuyer.SelectedValue = _USERSEC_PXENCM.PresetBuyerCode.ToUpper()
                Catch excp As Exception
                End Try

                Try
                    txtBuyer.Text = _USERSEC_PXENCM.PresetBuyerCode.ToUpper()
                Catch excp As Exception
                End Try

            End If
        End If


        If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add Then
            If _USERSEC_PXENCM.PresetApprovalFlag.Trim <> "" Then
                Try
                    cboReleased.SelectedValue = _USERSEC_PXENCM.PresetApprovalFlag.Trim()
                Catch excp As Exception
                End Try
            End If
        End If
        'Load Ship To
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add Then
            Try
                ' In Add mode the preset ship address is selected here, but the DefaultShipTo step
                ' further down can replace it.
                cboShipLoc.SelectedValue = _USERSEC_PXENCM.ShipAddressPreset
            Catch excp As Exception
            End Try

        End If

        If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add Then
            Try
                ' PadLeft(2, "0"c) turns a preset of "5" into "05" so it matches two-character
                ' list values. Strings of two or more characters are left unchanged.
                cboConfirm.SelectedValue = _USERSEC_PXENCM.DefaultConfirmMessage.PadLeft(2, "0"c)
            Catch excp As Exception
            End Try
        End If

        '*** Load POType
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add Then
            Try
                txtPOType.Text = _USERSEC_PXENCM.PresetPOType
                cboPOType.SelectedValue = _USERSEC_PXENCM.PresetPOType
            Catch excp As Exception
            End Try
        End If

        '*** Load Site
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add Then
            Try
                txtSite.Text = TELTANORClass.UserSite

                ' In Add mode txtSite always gets the user's site, but the site combo is set from
                ' it only when SiteRequired is on.
                If _USERSEC_PXENCM.SiteRequired Then
                    Try
                        cboSite.SelectedValue = txtSite.Text
                    Catch excp As Exception
                    End Try
                End If

            Catch excp As Exception
            End Try
        End If


        ' This test does not check Mode, so whenever ClearSiteOnAdd is set, the site text and
        ' combo are blanked in every mode, after the Add-mode site default above.
        If _USERSEC_PXENCD.ClearSiteOnAdd Then
            Try
                txtSite.Text = ""
                cboSite.SelectedValue = ""

            Catch excp As Exception
            End Try
        End If

        '*** Load Shipping
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add Then
            Try
                ' Because this runs after the site steps, txtShipping receives the user's site, or
                ' an empty string if ClearSiteOnAdd cleared it. Selecting that value in cboShipLoc
                ' replaces the ShipAddressPreset chosen earlier.
                If _USERSEC_PXENCD.DefaultShipTo Then
                    txtShipping.Text = txtSite.Text

                    Try
                        cboShipLoc.SelectedValue = txtShipping.Text
                    Catch excp As Exception
                    End Try

                End If

            Catch excp As Exception
            End Try
        End If

        '***
        '*** Load Current Default Tax Value from MOD-11
        '***
        Dim CurrentTaxVal As String = ""
        Dim CurrentTaxPercent As String = ""
        Dim rValue As Double = 0

        ' Fetches the PXENCM program-option record for the user's district. The form is disabled
        ' for the blocking server call and re-enabled on both the success and exception paths.
        Try
            Dim parameterDiNoValue As String

            parameterDiNoValue = TELTANORClass.UserDiNo

            Dim myParams As New GetProgOptionRecordParms(
                parameterDiNoValue _
                , "PXENCM")
            Dim theProgOptionRecord As ProgramOptionRecord

            Me.Enabled = False
            theProgOptionRecord = GetProgamOptionRecord(EntryPoint._MySocketProxy, myParams)
            Me.Enabled = True

            If Not IsNothing(theProgOptionRecord) Then
                ' Mid is 1-based, so this takes up to 6 characters starting at position 21 of
                ' Data. If Data is shorter, Mid returns whatever is left, possibly an empty
                ' string.
                CurrentTaxVal = Mid(theProgOptionRecord.Value.Data, 11 + 10, 6)
            End If

        Catch ex As Exception

            Me.Enabled = True

        End Try

        CurrentTaxPercent = ""
        ' Turns the six-character field into a percent string: first two characters, a point, then
        ' the next four. For example, "075000" becomes "07.5000", which converts to 7.5. With no
        ' record, CurrentTaxVal is empty, giving ".", the conversion fails, and rValue stays 0.
        CurrentTaxPercent = Mid(CurrentTaxVal, 1, 2) & "." & Mid(CurrentTaxVal, 3, 4)
        rValue = 0

        Try
            rValue = CType(CurrentTaxPercent, Double)
        Catch ex As Exception

        End Try

        txtTax.ClipText = CStr(rValue)

        ' With routing enabled, the held default group is selected if there is one; otherwise the
        ' first routing entry is.
        If booRoutingEnabled Then
            Try
                If _holdDefaultGroup.Trim <> "" Then
                    cboRouting.SelectedValue = _holdDefaultGroup
                Else
                    cboRouting.SelectedIndex = 0
                End If
            Catch excp As Exception
            End Try
        End If
        Try
            cboTaxSetting.SelectedValue = _TaxDefault
        Catch excp As Exception
        End Try

    End Sub

    '*****************************************************************************
    'Name - GoToItemsScreen
    'Date Modified - 11/27/05
    '*****************************************************************************
    Private Sub GoToItemsScreen()
        ' Builds the item dialog from the current mode, requisition and tax setting. It then
        ' copies header values into CurrentReq, computes account percentages, validates for the
        ' current mode, and shows the dialog modally.
        Dim _frmRQItem As frmRQItem

        ' Both flags are reset here because the item screen sets them. The checks after the dialog
        ' read them to decide whether to mark the form dirty or save.
        booUpdateOnReturn = False

        booItemWasCommitted = False   '*** indicates item was added and committed
        ' The dialog is created before the Try so the Finally can dispose it on every path,
        ' including the validation Exit Sub paths below, where it is never shown.
        _frmRQItem = New frmRQItem(Mode, CurrentReq, cboTaxSetting.SelectedValue.ToString)

        Try

            ' Tax, discount and warehouse are copied into CurrentReq before validation, so both
            ' the validators and the item screen see the values currently on screen.
            CurrentReq.Tax = txtTax.FormattedValue
            CurrentReq.Discount = txtDiscount.FormattedValue

            If _USERSEC_PXENCM.WarehouseProcessing Then
                If _USERSEC_PXENCD.QCCAllowPOStoresLink Then
                    If Not _USERSEC_GUIPURCH.RemoteEntryUser Then
                        If cboWarehouse.SelectedValue IsNot Nothing Then CurrentReq.Warehouse(False) = cboWarehouse.SelectedValue.ToString
                    End If
                End If
            End If

            '*** Assure Account percentages are calculated prior going to itinven screen
            AutoComputeAccountPercentages()

            ' A failed validation leaves the whole method. The Finally still disposes the dialog,
            ' and the post-dialog steps are skipped; their flags are still False anyway.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.Update Then
                If Not ValidChangeData() Then Exit Sub
                If Not ValidInputAccountData(False) Then Exit Sub
            End If
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.Add Then
                If Not ValidAddData() Then Exit Sub
                If Not ValidInputAccountData(False) Then Exit Sub
            End If
            '*** Display item screen

            _frmRQItem.ShowDialog(Me)
        Catch excp As Exception
            MsgBox(excp.Message)
        Finally
            _frmRQItem.Dispose()
        End Try

        If booItemWasCommitted Then
            _IsDirty = True
        End If

        ' When the item screen requests it, the header is saved as though Save had been pressed,
        ' with the form disabled during the save.
        If booUpdateOnReturn Then
            '*** Return act as if we hit the save button
            Me.Enabled = False
            SaveData(False)
            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' GetPOQuickViewData must run first because it fills _POQuickViewText and
    ''' _booPOQuickViewHasData, which are then passed to the quick-view display.
    ''' </summary>
    Private Sub CreatePOQuickView()

        GetPOQuickViewData()

        '*** Display Micro Fiche

        Dim fdMicroFiche As New DisplayQuickView

        fdMicroFiche.Initialize(_POQuickViewText, _booPOQuickViewHasData)
        fdMicroFiche.CreatePOQuickView()

    End Sub

#End Region

#Region "Grid Methods"

    ''' <summary>
    ''' Loads the shared static settings of GLLookupWrapper, starts the lookup, and hands off to
    ''' BackgroundWorker2, which waits for the chosen account. District and year come from the
    ''' requisition except in Add mode, where the user's own values are used.
    ''' </summary>
    Private Sub LaunchAccountLookup()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        DisplayStatus("Loading account lookup")
        Application.DoEvents()

        TELTANORSystem.TELTANORNetBase.GLLookupWrapper.DontReturnAcct = False
        TELTANORSystem.TELTANORNetBase.GLLookupWrapper.SessionID = TELTANORSystem.TELTANORNetBase.TELTANORClass.SessionID
        If Mode <> TELTANOREnumerations.DATA_FORM_MODE.Add Then
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.UserDI = CurrentReq.District
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.UserYR = CurrentReq.Year
        Else
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.UserDI = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.UserYR = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
        End If
        TELTANORSystem.TELTANORNetBase.GLLookupWrapper.UserSite = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite
        If Mode <> TELTANOREnumerations.DATA_FORM_MODE.Add Then
            ' The data name joins the prefix with district and year. For example, district "01"
            ' and year "24" give "AccountEntryList0124".
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.DATAName = "AccountEntryList" & CurrentReq.District & CurrentReq.Year
        Else
            TELTANORSystem.TELTANORNetBase.GLLookupWrapper.DATAName = "AccountEntryList" & TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
        End If
        Dim intReturn As Int32

        Try
            intReturn = TELTANORSystem.TELTANORNetBase.GLLookupWrapper.InitLookup()
        Catch ex As Exception
            ' An exception from InitLookup is given the same return value that is treated as a
            ' cancel below, so a failed start is reported as a cancelled lookup.
            intReturn = 12321
        End Try

        If intReturn = 12321 Then
            DisplayStatus("Account Lookup cancelled")
        Else
            ' Any other non-zero return is reported as the lookup window already being open. Only
            ' 0 goes on to show the lookup.
            If intReturn <> 0 Then
                MsgBox("QSSGLAccountLookup is currently in use - Please close current QSSGLAccountLookup screen")
            Else

                Dim GLAcctControl As New TELTANORAccountClass
                modGlobal.SetUpAccountDataEntry(GLAcctControl, CurrentDistRecord)
                Try

                    ' Column 2 of the current grid row holds the account. Loading it into an
                    ' account control set up for the district lets the lookup open on the
                    ' formatted account, or with Nothing when the row is blank.
                    GLAcctControl.Text = grdMain.GetCellValue(2, grdMain.GetCurrentRow).ToString()
                Catch ex As Exception
                    GLAcctControl.Text = ""
                End Try

                If GLAcctControl.ClipText.Trim() = "" Then
                    TELTANORSystem.TELTANORNetBase.GLLookupWrapper.ShowLookUp(Nothing)
                Else
                    TELTANORSystem.TELTANORNetBase.GLLookupWrapper.ShowLookUp(GLAcctControl.FormattedText)
                End If

                ' Starts the poller only if it is not already running. A worker that is still
                ' running picks up whatever account the lookup returns.
                If (Not BackgroundWorker2.IsBusy) Then
                    BackgroundWorker2.RunWorkerAsync()
                End If


                Cursor.Current = System.Windows.Forms.Cursors.Default

            End If
        End If

        DisplayStatus("")
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs on a worker thread and checks AccountReturned every 100 ms. The loop ends only when a
    ''' non-blank value appears or an exception is thrown, which is swallowed.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        Try
            Dim strClipText As String
            strClipText = ""
            While strClipText.Trim.Length <= 0
                strClipText = TELTANORSystem.TELTANORNetBase.GLLookupWrapper.AccountReturned
                Thread.Sleep(100)
            End While

            UpdateAccountClass(strClipText)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub UpdateAccountClass(ByVal clipText As String)
        ' DoWork runs off the UI thread, so the grid update is posted to the form's thread with
        ' BeginInvoke rather than run directly.
        Me.BeginInvoke(New UpdateAcctClassClipText(AddressOf UpdateClipText), clipText)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The grid cell is filled from AccountReturned rather than from the clipText argument. The
    ''' argument is used only for AddAccountToGridAccountList, which runs even in Browse mode, when
    ''' the grid is left unchanged.
    ''' </summary>
    Private Sub UpdateClipText(ByVal clipText As String)

        modGlobal.SetUpAccountDataEntry(internalAcctControl, CurrentDistRecord)
        internalAcctControl.ClipText = TELTANORSystem.TELTANORNetBase.GLLookupWrapper.AccountReturned
        If Mode <> TELTANOREnumerations.DATA_FORM_MODE.Browse Then
            grdMain.SetCellValue(2, grdMain.GetCurrentRow, internalAcctControl.FormattedText)

            ' GetBudgetBalance takes an array, so the single account is wrapped in a one-element
            ' array. Element 0 of the result fills column 4, and a Nothing result blanks that
            ' cell.
            Dim vrAcctNbr As String() = New String(0) {}
            vrAcctNbr(0) = TELTANORSystem.TELTANORNetBase.GLLookupWrapper.AccountReturned
            '*** Repopulate Budg Balance
            Dim retBalForThisRow() As Requisition.BudgetBalLayout
            retBalForThisRow = CurrentReq.GetBudgetBalance(vrAcctNbr)
            If Not IsNothing(retBalForThisRow) Then
                grdMain.SetCellValue(4, grdMain.GetCurrentRow, retBalForThisRow(0).BudgetAmt)
            Else
                grdMain.SetCellValue(4, grdMain.GetCurrentRow, "")
            End If
        End If

        AddAccountToGridAccountList(clipText, CurrentDistRecord)

    End Sub

#End Region

#Region "Coth Methods"

    ''' <summary>
    ''' Selects the combo entry whose text starts with the two-character code vad. For example, vad
    ''' "03" matches an entry "03-Main St". "00", Nothing, no match, or an entry shorter than two
    ''' characters all end at index 0. The scan starts at 1 because index 0 is the main vendor
    ''' address.
    ''' </summary>
    Private Sub SelectVendorAddressNumber(ByVal vad As String)

        Try

            With cboAddressNum
                If .ListCount <= 0 Then Exit Sub
                If vad = "00" Then
                    cboAddressNum.SelectedIndex = 0
                    Exit Sub
                End If
                If vad Is Nothing Then
                    cboAddressNum.SelectedIndex = 0
                    Exit Sub
                End If
                For intcnt As Integer = 1 To .ListCount - 1 Step 1

                    If .List(intcnt).ToString().Substring(0, 2) = vad Then
                        cboAddressNum.SelectedIndex = intcnt
                        Exit Sub
                    End If
                Next

            End With
        Catch ex As Exception
        End Try
        Try
            cboAddressNum.SelectedIndex = 0
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns "" on every path. Its only effect is to show lblconflict when the conflict search
    ''' for this district and vendor returns any rows, and to hide it when there are none or the
    ''' call fails. When the feature is disabled, the label is left unchanged.
    ''' </summary>
    Private Function GetVendorconflicts() As String

        If Not UserSecurityManager.USERSEC_VENDCONF.VendConfEnabled Then
            Return ""
        End If

        Dim errMsg = ""
        Dim ds As List(Of VendorEmpConflictDTO) = Nothing

        Dim VendorEmpConflictService As New WebApiSyncCalls(Of VendorEmpConflictDTO)()

        If VendorEmpConflictService.GetListOfRecords($"/VendorConflict/SearchVendorConflicts/{TELTANORClass.UserDiNo}/{txtVendor.Text}", ds, errMsg) Then
            If ds.Count > 0 Then
                lblconflict.Visible = True
                Return ""
            Else
                lblconflict.Visible = False
                Return ""
            End If
        Else
            lblconflict.Visible = False
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the vendor address cache, browse keys and address combo for txtVendor, then shows
    ''' the first additional address if there is one.
    ''' </summary>
    Private Sub GetAdditionalAddress()

        CurrVendorAddtlAddresses = Nothing
        ' Starts as a one-element array holding Nothing. The first ReDim Preserve below overwrites
        ' that element, and with no additional addresses it stays that way.
        _browseAddtlAddresses = New String(0) {}
        txtBrowseAddress.Text = ""
        txtAddNum.Text = ""

        Dim vrValue As VendorAddtlAddressRecord

        Dim newdict As Dictionary(Of String, VendorAddtlAddressRecord) = GlobalServerCalls.GetVendorAddtlAddressRecords(EntryPoint._MySocketProxy, _
           New GetVendorAddtlAddressRecordParms(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo, txtVendor.Text, Nothing))

        CurrVendorAddtlAddresses = newdict

        '*** Now set the vendor number dropdown box, set default value to vendor address
        cboAddressNum.Clear()
        ' Entry 0 is always the main vendor address with value "00", which
        ' SelectVendorAddressNumber relies on.
        cboAddressNum.AddItem("00" & "-" & _Vendor.Addr1, "00")

        Dim Index As Integer
        Dim pbuff As String

        Try
            cboAddressNum.SelectedIndex = 0
        Catch ex As Exception
        End Try

        ' This method only disables the return-address menu and the four navigation buttons;
        ' nothing here re-enables them.
        If Not VendorHasAddtlAddresses() Then
            mnuReturnAddr.Enabled = False
            tsReturnAdd.Enabled = False
            tsFirstAdd.Enabled = False
            tsPrevAdd.Enabled = False
            tsNextAdd.Enabled = False
            tsLastAdd.Enabled = False
        Else
            Index = 0
            For Each kvpPair In CurrVendorAddtlAddresses

                ' Keys are stored in dictionary enumeration order, which defines First, Next,
                ' Previous and Last browsing.
                ReDim Preserve _browseAddtlAddresses(Index)
                _browseAddtlAddresses(Index) = kvpPair.Key

                Index = Index + 1
                pbuff = Index.ToString.PadLeft(2, "0"c)
                ' The item text starts with the padded key, but its value is the running position.
                ' For example, keys "5" and "7" give texts "05-…" and "07-…" with values "01" and
                ' "02". SelectVendorAddressNumber matches on the text.
                cboAddressNum.AddItem(kvpPair.Key.PadLeft(2, "0"c) & "-" & kvpPair.Value.VendorAddress1, pbuff)
            Next

            DisplayFirstVendorAddress()

        End If

    End Sub
    ''' <summary>
    ''' txtAddNum records the key on display, which Next and Previous use to find their place. The
    ''' text block shows the key and type, then the comment, a blank line, and the formatted
    ''' address.
    ''' </summary>
    Private Sub DisplayFirstVendorAddress()
        If VendorHasAddtlAddresses() Then
            txtAddNum.Text = _browseAddtlAddresses(0)
            Dim bTextOut As String
            bTextOut = "Addr: " & _browseAddtlAddresses(0)
            bTextOut = bTextOut & "   Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).Type
            bTextOut = bTextOut & vbNewLine & "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).Comment
            bTextOut = bTextOut & vbNewLine & vbNewLine _
                & CurrVendorAddtlAddresses(_browseAddtlAddresses(0)).FormattedAddress
            txtBrowseAddress.Text = bTextOut
            EnableDisableFields()
        End If
    End Sub

    Private Sub DisplayLastVendorAddress()
        If VendorHasAddtlAddresses() Then
            ' UBound gives the last index of the browse keys, so this shows the final additional
            ' address.
            Dim indexUP As Integer = UBound(_browseAddtlAddresses)
            txtAddNum.Text = _browseAddtlAddresses(indexUP)
            Dim bTextOut As String
            bTextOut = "Addr: " & _browseAddtlAddresses(indexUP)
            bTextOut = bTextOut & "  Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(indexUP)).Type
            bTextOut = bTextOut & vbNewLine & "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(indexUP)).Comment
            bTextOut = bTextOut & vbNewLine & vbNewLine _
                & CurrVendorAddtlAddresses(_browseAddtlAddresses(indexUP)).FormattedAddress
            txtBrowseAddress.Text = bTextOut
            EnableDisableFields()
        End If
    End Sub
    ''' <summary>
    ''' Finds the displayed key in the browse array and moves one step forward. If the key is not
    ''' found, currentIndex stays 0, so the second entry is shown. At the last entry nothing
    ''' changes, but EnableDisableFields still runs.
    ''' </summary>
    Private Sub DisplayNextVendorAddress()
        If VendorHasAddtlAddresses() Then
            Dim indexCounter As Integer = 0
            Dim indexUP As Integer = UBound(_browseAddtlAddresses)
            Dim currentIndex As Integer = 0
            For indexCounter = 0 To indexUP
                If _browseAddtlAddresses(indexCounter) = txtAddNum.Text Then
                    currentIndex = indexCounter
                    Exit For
                End If
            Next
            If currentIndex < indexUP Then
                txtAddNum.Text = _browseAddtlAddresses(currentIndex + 1)
                Dim bTextOut As String
                bTextOut = "Addr: " & _browseAddtlAddresses(currentIndex + 1)
                bTextOut = bTextOut & "  Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(currentIndex + 1)).Type
                bTextOut = bTextOut & vbNewLine & "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(currentIndex + 1)).Comment
                bTextOut = bTextOut & vbNewLine & vbNewLine _
               & CurrVendorAddtlAddresses(_browseAddtlAddresses(currentIndex + 1)).FormattedAddress
                txtBrowseAddress.Text = bTextOut
            End If
            EnableDisableFields()
        End If
    End Sub
    ''' <summary>
    ''' Mirrors DisplayNextVendorAddress going backwards. At the first entry, or when the current
    ''' key is not found, the display is left unchanged.
    ''' </summary>
    Private Sub DisplayPreviousVendorAddress()
        If VendorHasAddtlAddresses() Then
            Dim indexCounter As Integer = 0
            Dim indexUP As Integer = UBound(_browseAddtlAddresses)
            Dim currentIndex As Integer = 0
            For indexCounter = 0 To indexUP
                If _browseAddtlAddresses(indexCounter) = txtAddNum.Text Then
                    currentIndex = indexCounter
                    Exit For
                End If
            Next
            If currentIndex > 0 Then
                txtAddNum.Text = _browseAddtlAddresses(currentIndex - 1)
                Dim bTextOut As String
                bTextOut = "Addr: " & _browseAddtlAddresses(currentIndex - 1)
                bTextOut = bTextOut & "  Type: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(currentIndex - 1)).Type
                bTextOut = bTextOut & vbNewLine & "Desc: " & CurrVendorAddtlAddresses(_browseAddtlAddresses(currentIndex - 1)).Comment
                bTextOut = bTextOut & vbNewLine & vbNewLine _
                    & CurrVendorAddtlAddresses(_browseAddtlAddresses(currentIndex - 1)).FormattedAddress
                txtBrowseAddress.Text = bTextOut
            End If
            EnableDisableFields()
        End If
    End Sub
    ''' <summary>
    ''' Shows the first ship-to key and its ShipText. DataRowCollection.Find searches the table's
    ''' primary key, so _dtShippingAddress must have one. If no row matches, txtBrowseShip keeps its
    ''' previous text.
    ''' </summary>
    Private Sub DisplayFirstShipAddress()
        If Not IsNothing(_browseShipLocation) Then
            txtShipNum.Text = _browseShipLocation(0)
            Dim dr As DataRow
            dr = _dtShippingAddress.Rows.Find(txtShipNum.Text)
            If Not IsNothing(dr) Then
                txtBrowseShip.Text = dr("ShipText").ToString
            End If
            EnableDisableFields()
        End If
    End Sub

    ''' <summary>
    ''' Shows the ship-to key at the upper bound of _browseShipLocation.
    ''' </summary>
    Private Sub DisplayLastShipAddress()
        If Not IsNothing(_browseShipLocation) Then
            Dim indexUP As Integer = UBound(_browseShipLocation)
            txtShipNum.Text = _browseShipLocation(indexUP)
            Dim dr As DataRow
            dr = _dtShippingAddress.Rows.Find(txtShipNum.Text)
            If Not IsNothing(dr) Then
                txtBrowseShip.Text = dr("ShipText").ToString
            End If
            EnableDisableFields()
        End If
    End Sub
    ''' <summary>
    ''' Moves to the next ship-to key after the one in txtShipNum. An unknown key counts as position
    ''' 0, and the last key stays put.
    ''' </summary>
    Private Sub DisplayNextShipAddress()
        If Not IsNothing(_browseShipLocation) Then
            Dim indexCounter As Integer = 0
            Dim indexUP As Integer = UBound(_browseShipLocation)
            Dim currentIndex As Integer = 0
            For indexCounter = 0 To indexUP
                If _browseShipLocation(indexCounter) = txtShipNum.Text Then
                    currentIndex = indexCounter
                    Exit For
                End If
            Next
            If currentIndex < indexUP Then
                txtShipNum.Text = _browseShipLocation(currentIndex + 1)
                Dim dr As DataRow
                dr = _dtShippingAddress.Rows.Find(txtShipNum.Text)
                If Not IsNothing(dr) Then
                    txtBrowseShip.Text = dr("ShipText").ToString
                End If
            End If
            EnableDisableFields()
        End If
    End Sub
    ''' <summary>
    ''' Moves back one ship-to key. At position 0, or with an unknown current key, nothing changes.
    ''' </summary>
    Private Sub DisplayPreviousShipAddress()
        If Not IsNothing(_browseShipLocation) Then
            Dim indexCounter As Integer = 0
            Dim indexUP As Integer = UBound(_browseShipLocation)
            Dim currentIndex As Integer = 0
            For indexCounter = 0 To indexUP
                If _browseShipLocation(indexCounter) = txtShipNum.Text Then
                    currentIndex = indexCounter
                    Exit For
                End If
            Next
            If currentIndex > 0 Then
                txtShipNum.Text = _browseShipLocation(currentIndex - 1)
                Dim dr As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)
                If Not IsNothing(dr) Then
                    txtBrowseShip.Text = dr("ShipText").ToString
                End If
            End If
            EnableDisableFields()
        End If
    End Sub

    ''' <summary>
    ''' Shows the first message key and its Text column from _dtMessages, using a primary-key Find.
    ''' A missing row leaves the previous text in place.
    ''' </summary>
    Private Sub DisplayFirstBegMessage()
        If Not IsNothing(_browseMessages) Then
            txtBegID.Text = _browseMessages(0)
            Dim dr As DataRow
            dr = _dtMessages.Rows.Find(txtBegID.Text)
            If Not IsNothing(dr) Then
                txtBegText.Text = dr("Text").ToString
            End If
            EnableDisableFields()
        End If
    End Sub
    ''' <summary>
    ''' Shows the message key at the upper bound of _browseMessages, with the same lookup and
    ''' missing-row behaviour as the first-message method.
    ''' </summary>
    Private Sub DisplayLastBegMessage()
        If Not IsNothing(_browseMessages) Then
            Dim indexUP As Integer = UBound(_browseMessages)
            txtBegID.Text = _browseMessages(indexUP)
            Dim dr As DataRow
            dr = _dtMessages.Rows.Find(txtBegID.Text)
            If Not IsNothing(dr) Then
                txtBegText.Text = dr("Text").ToString
            End If
            EnableDisableFields()
        End If
    End Sub

#End Region ' Coth methods


End Class
