Option Explicit On

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmPOInspect
    Inherits System.Windows.Forms.Form

#Region "Save"
    ''' <summary>
    ''' Stores the screen. Add mode creates the PO with the grid's account lines; change and extend
    ''' mode store the header (account lines are stored at once by the Add/Change Account dialog).
    ''' Any failed check exits with a message and leaves the user's input in place.
    ''' </summary>
    Private Sub SaveData(ByVal booSaveAndReturn As Boolean)
        ' Only add, change and extend mode can store anything; any other mode returns here before
        ' the grid or any field is touched.
        If Mode <> DATA_FORM_MODE.FORM_ADD_MODE AndAlso Mode <> DATA_FORM_MODE.CHANGE_MODE AndAlso Mode <> DATA_FORM_MODE.EXTEND_MODE Then
            DisplayStatus("Nothing to save in inspect mode.")
            Exit Sub
        End If

        ' Commits a pending cell edit so its validation runs and its value is read below.
        Try
            ' Any exception from ending the edit is ignored, so a cell that cannot commit keeps
            ' its last committed value for the checks below.
            grdMain.EndEdit()
        Catch ex As Exception
        End Try

        ' Validation runs before the header is copied because it rewrites the PO number and vendor
        ' boxes (left-padded to six digits). The copy below must read the padded text.
        If Not ValidPOData() Then Exit Sub

        ' The header is written into CurrentPO only after every check passed. A failed check
        ' therefore leaves CurrentPO as it was.
        With CurrentPO
            .Description = txtDescription.Text
            .PODate = dtpPODate.DateOnScreen
            Try
                ' When no status is selected, SelectedValue is Nothing and ToString throws, so the
                ' status falls back to "N".
                .ApprovedFlag = cboStatus.SelectedValue.ToString
            Catch ex As Exception
                .ApprovedFlag = "N"
            End Try
            .Vendor = txtVendor.Text
            ' Only the first two characters of the address text are the address number.
            .VendorAddrNumber = Mid(cboAddressNum.Text, 1, 2)
            Try
                ' A validated type comes from the list's value. A typed type is right-padded to
                ' two characters, so "A" is stored as "A ", while a longer entry is not cut. Any
                ' failure, such as no list selection, stores two blanks.
                If .TypeNeedsValidated Then
                    .Type = cboPOType.SelectedValue.ToString
                Else
                    .Type = txtPOType.Text.PadRight(2, " "c)
                End If
            Catch ex As Exception
                .Type = "  "
            End Try
        End With

        If Mode = DATA_FORM_MODE.FORM_ADD_MODE Then
            DisplayStatus("Adding Purchase Order..")
            ' The PO number text goes in as typed, or as "*New*" when auto-numbered, together with
            ' the auto-number flag and the grid's filled lines. ValidPOData has already ensured at
            ' least one such line exists.
            CurrentPO.AddPurchaseOrder(PODistrict, POYear, txtPONumber.Text, _booAutoNumbered, GridAccountLines())
            ' On failure neither _booDirty nor the screen changes, so the user can correct the
            ' input and save again.
            If CurrentPO.AddSuccessful Then
                ' Clearing _booDirty marks the screen as matching what was stored.
                ' booUpdateOnReturn records that a store happened during this form's life.
                _booDirty = False
                booUpdateOnReturn = True
                DisplayStatus("Add successful.")
                ' The number shown is read from CurrentPO after the add, not from the text box,
                ' which may still hold "*New*".
                MsgBox("Purchase Order Number " & CurrentPO.PONumber & " has been added.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                If booSaveAndReturn Then
                    Me.Close()
                Else
                    ' Without return the form starts over on the next new purchase order.
                    StartNewPurchaseOrder()
                End If
            Else
                DisplayStatus("Add failed.")
                MsgBox(CurrentPO.ServerError, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            End If
        Else
            DisplayStatus("Updating Purchase Order..")
            ' Only the header goes out here. The account lines of an existing PO are not passed,
            ' since the account dialog stores them.
            CurrentPO.UpdatePurchaseOrder()
            If CurrentPO.UpdateSuccessful Then
                _booDirty = False
                booUpdateOnReturn = True
                If booSaveAndReturn Then
                    ' The status is set before Close because nothing runs on this form after it
                    ' closes.
                    DisplayStatus("Update successful.")
                    Me.Close()
                Else
                    ' A plain save reloads the PO so the screen shows what was stored.
                    GetPurchaseOrder()
                    ' The success text is set after the reload so that it is the last status
                    ' shown, whatever the reload displays.
                    DisplayStatus("Update successful.")
                End If
            Else
                DisplayStatus("Update failed.")
                MsgBox(CurrentPO.ServerError, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the screen before a save, in screen order; the first failure shows a message, puts
    ''' the focus on the field and returns False.
    ''' </summary>
    Private Function ValidPOData() As Boolean
        ' The PO number is checked only when it is typed for a new PO. Auto-numbered and existing
        ' POs skip both tests.
        If Mode = DATA_FORM_MODE.FORM_ADD_MODE AndAlso Not _booAutoNumbered Then
            If txtPONumber.Text.Trim = "" Then
                MsgBox("A PO Number must be entered.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                txtPONumber.Focus()
                Return False
            End If
            ' The trimmed number is zero-filled to six digits and written back, so "123" becomes
            ' "000123". ValidPONumber and the save then both see the padded value.
            txtPONumber.Text = txtPONumber.Text.Trim.PadLeft(6, "0"c)
            If Not ValidPONumber() Then
                MsgBox("The entered PO Number is not valid.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                txtPONumber.Focus()
                Return False
            End If
        End If

        ' A date at or before the picker's zero date counts as empty.
        If dtpPODate.DateOnScreen <= TELTANORDateTimePicker2.ZERO_DATE Then
            MsgBox("A valid Date must be entered.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            dtpPODate.Focus()
            Return False
        End If
        ' The date is tested against the PO's fiscal year (POYear), not the calendar year.
        If Not IsDateInFiscalYear(POYear, dtpPODate.DateOnScreen) Then
            MsgBox("The date must be in the current fiscal year.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            dtpPODate.Focus()
            Return False
        End If

        If txtVendor.Text.Trim = "" Then
            MsgBox("A vendor must be entered.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            txtVendor.Focus()
            Return False
        End If
        ' The vendor number is zero-filled like the PO number, so "42" becomes "000042" before the
        ' record is read.
        txtVendor.Text = txtVendor.Text.Trim.PadLeft(6, "0"c)
        ' The next test reads _booNoVendor and _Vendor after this call, so it must run after the
        ' padding and before those tests.
        VendorRecord()
        If _booNoVendor OrElse _Vendor.No Is Nothing Then
            MsgBox("A valid vendor must be entered.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            txtVendor.Focus()
            Return False
        End If
        ' A vendor that exists but is flagged deleted is refused separately, with its own message.
        If _Vendor.Deleted = "Y" Then
            MsgBox("The Vendor is not valid, it is deleted.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            txtVendor.Focus()
            Return False
        End If

        ' A typed type is not checked at all. A listed type fails when nothing is selected,
        ' because SelectedValue is then Nothing, ToString throws and strType stays blank.
        If CurrentPO.TypeNeedsValidated Then
            Dim strType As String = ""
            Try
                strType = cboPOType.SelectedValue.ToString
            Catch ex As Exception
            End Try
            If strType.Trim = "" Then
                MsgBox("A PO type must be entered.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                cboPOType.Focus()
                Return False
            End If
        End If

        ' New purchase orders carry their account lines from the grid.
        If Mode = DATA_FORM_MODE.FORM_ADD_MODE Then
            ' intLines counts only rows that carry an account, so trailing empty rows are ignored
            ' rather than refused.
            Dim intLines As Integer = 0
            For intRow As Integer = 0 To grdMain.RowCount - 1
                Dim strAcct As String = ""
                Try
                    strAcct = grdMain.GetCellValue(CAccount, intRow).ToString
                Catch ex As Exception
                End Try
                ' The cell text is run through the hidden account control, and a row counts only
                ' when ClipText is non-blank. GridAccountLines applies the same test, so both see
                ' the same rows.
                internalAcctControl.Text = strAcct
                If internalAcctControl.ClipText.Trim <> "" Then
                    intLines += 1
                    Dim booVerified As Boolean = False
                    Try
                        ' A missing or unconvertible verified flag is treated as not verified.
                        booVerified = CBool(grdMain.GetCellValue(CAcctVerified, intRow))
                    Catch ex As Exception
                    End Try
                    If Not booVerified Then
                        MsgBox("The account on line " & (intRow + 1).ToString & " is not valid.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                        Return False
                    End If
                    ' A zero amount includes a blank or unreadable cell, since GridAmount returns
                    ' 0 for those. Negative amounts pass.
                    If GridAmount(intRow) = 0 Then
                        MsgBox("An amount must be entered on line " & (intRow + 1).ToString & ".", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                        Return False
                    End If
                    Dim strFunds As String = ""
                    Try
                        strFunds = grdMain.GetCellValue(CAmountVerified, intRow).ToString.Trim
                    Catch ex As Exception
                    End Try
                    ' A lockout always blocks; insufficient funds block under hard posting unless
                    ' the override password was given.
                    If strFunds = "LE" OrElse ((strFunds = "BE" OrElse (strFunds = "SE" AndAlso Not _PostSoft)) AndAlso Not _booOverrideMode) Then
                        ' Worked cases: "LE" always fails. "BE" fails unless the override was
                        ' given. "SE" fails only under hard posting without the override, so it
                        ' passes when _PostSoft is True. Any other code, including blank, passes.
                        MsgBox("Line " & (intRow + 1).ToString & " did not pass funds verification.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                        Return False
                    End If
                End If
            Next
            ' Reached only when every row is blank. Refusing here also keeps GridAccountLines from
            ' returning Nothing to the add.
            If intLines = 0 Then
                MsgBox("At least one account must be entered.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' The grid's filled account lines as PO detail records, in grid order.
    ''' </summary>
    Private Function GridAccountLines() As PO_DETAIL()
        ' The array stays Nothing until the first filled row. With no filled rows the function
        ' returns Nothing, which ValidPOData prevents before an add.
        Dim Lines() As PO_DETAIL = Nothing
        Dim intCount As Integer = 0
        For intRow As Integer = 0 To grdMain.RowCount - 1
            Dim strAcct As String = ""
            Try
                strAcct = grdMain.GetCellValue(CAccount, intRow).ToString
            Catch ex As Exception
            End Try
            internalAcctControl.Text = strAcct
            If internalAcctControl.ClipText.Trim <> "" Then
                ' The array grows by one element per filled row, so the lines keep grid order with
                ' the blank rows squeezed out.
                ReDim Preserve Lines(intCount)
                Lines(intCount) = New PO_DETAIL("Initialize")
                ' The account is stored as ClipText, the same form the validation loop tested.
                Lines(intCount).PodxAtAcctclass = internalAcctControl.ClipText
                Lines(intCount).PodxAtAmt = GridAmount(intRow)
                ' New lines start with a blank status.
                Lines(intCount).PodxAtStat = ""
                intCount += 1
            End If
        Next
        Return Lines
    End Function

    ''' <summary>
    ''' The amount of a grid row; blank or unreadable counts as 0.
    ''' </summary>
    Private Function GridAmount(ByVal intRow As Integer) As Double
        Try
            ' Commas and a dollar sign are removed before conversion, so "1,234.50" yields 1234.5.
            ' An empty cell makes CDbl throw, and a Nothing cell makes ToString throw; both land
            ' in the Catch.
            Return CDbl(grdMain.GetCellValue(CAmount, intRow).ToString.Replace(",", "").Replace("$", ""))
        Catch ex As Exception
            ' Callers treat 0 as "no amount", which is why ValidPOData refuses it.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Clears the form for the next new purchase order, with the same defaults Shown gives one.
    ''' </summary>
    Private Sub StartNewPurchaseOrder()
        ' The flag stays raised for the whole reset and is lowered just before _booDirty is
        ' cleared, so code that checks it can tell these changes from user edits.
        _booLoadingNewPO = True
        ' A fresh PurchaseOrder replaces the stored one, so nothing from the added PO carries into
        ' the next.
        CurrentPO = New PurchaseOrder()
        ClearScreen()
        grdMain.ClearGrid()
        GetEditPOType()
        SetDateControl(dtpPODate, GetDefaultDate())
        cboAddressNum.Clear()
        ' The address list is reset to the single entry "00", which the save reads back through
        ' its first two characters.
        cboAddressNum.AddItem("00", "00")
        cboAddressNum.Text = ("00")
        CurrVendorAddtlAddresses = Nothing
        ' GetAutoNumber decides _booAutoNumbered. When it is set, "*New*" fills the box, and
        ' ValidPOData skips the PO number checks.
        GetAutoNumber()
        If _booAutoNumbered Then
            txtPONumber.Text = "*New*"
        End If
        ' The first row gets the same defaults as any new line: number "1.", lookup marker "L",
        ' account not verified and a blank two-character funds code.
        grdMain.AddRow()
        grdMain.SetCellValue(CLineNum, 0, "1.")
        grdMain.SetCellValue(CAccountLookup, 0, "L")
        grdMain.SetCellValue(CAcctVerified, 0, False)
        grdMain.SetCellValue(CAmountVerified, 0, "  ")
        CalculateTotalPOAmount()
        _booLoadingNewPO = False
        ' The resets above must not count as user changes, so the form is marked clean only after
        ' all of them.
        _booDirty = False
        setUpStatusStrips()
        ' Runs last, once the mode, auto-number flag, PO and grid rows are settled, because the
        ' field states read all of them.
        EnableDisableFields()
    End Sub
#End Region

#Region "Field states"
    ''' <summary>
    ''' Sets what can be typed into and which commands are offered, from the form mode: add mode
    ''' edits the header and the grid, change mode edits the header and the account lines through
    ''' the account dialog, extend mode only the account lines, and inspect mode nothing.
    ''' </summary>
    Private Sub EnableDisableFields()
        ' Exactly one of the first three flags can be True. Any other mode counts as inspect.
        Dim booAdd As Boolean = (Mode = DATA_FORM_MODE.FORM_ADD_MODE)
        Dim booChange As Boolean = (Mode = DATA_FORM_MODE.CHANGE_MODE)
        Dim booExtend As Boolean = (Mode = DATA_FORM_MODE.EXTEND_MODE)
        Dim booInspect As Boolean = Not (booAdd Or booChange Or booExtend)
        Dim booHeader As Boolean = booAdd Or booChange
        Dim booHavePO As Boolean = False
        Try
            ' No PO exists in add mode, for a blank number or for "000000". If CurrentPO or its
            ' number is Nothing, the exception leaves booHavePO False.
            booHavePO = Not booAdd AndAlso CurrentPO.PONumber.Trim <> "" AndAlso CurrentPO.PONumber <> "000000"
        Catch ex As Exception
        End Try

        Try
            ' An auto-numbered new PO gets its number on save, so the box is read-only then.
            txtPONumber.Editable = booAdd AndAlso Not _booAutoNumbered
            txtDescription.Editable = booHeader
            dtpPODate.Editable = booHeader
            cboStatus.Editable = booHeader
            txtVendor.Editable = booHeader
            btnVendorLookup.Enabled = booHeader
            cboAddressNum.Editable = booHeader
            ' The paid date and total are shown only, never typed.
            txtDatePaid.Editable = False
            txtTotalPO.Editable = False

            ' The type is picked from the list when it must be validated, otherwise typed.
            cboPOType.Visible = CurrentPO.TypeNeedsValidated
            txtPOType.Visible = Not CurrentPO.TypeNeedsValidated
            cboPOType.Editable = booHeader
            txtPOType.Editable = booHeader

            ' The requisition and address boxes only show what is on file.
            txtReqNum.Editable = False
            txtSubmittedBy.Editable = False
            txtShipToNum.Editable = False
            txtShipToAddress.Editable = False
            txtVenAddress.Editable = False
            txtRemitAddress.Editable = False
            txtAltAddress.Editable = False
            txtBrowseAddress.Editable = False
            txtAddNum.Editable = False
        Catch ex As Exception
        End Try

        Try
            ' Account lines are typed into the grid only while adding.
            grdMain.Editable = booAdd
            ' Editable and ReadOnly are both set so the grid and its editing flag agree.
            grdMain.ReadOnly = Not booAdd
            ' This method can run before FormatMainGrid has added all columns. Until the
            ' CRecordPointer column exists, the column settings are skipped.
            If grdMain.ColumnCount > CRecordPointer Then
                grdMain.Columns(CLineNum).ReadOnly = True
                grdMain.Columns(CAccountLookup).ReadOnly = Not booAdd
                grdMain.Columns(CAccount).ReadOnly = Not booAdd
                grdMain.Columns(CAmount).ReadOnly = Not booAdd
                grdMain.Columns(CStatus).ReadOnly = True
                grdMain.Columns(CAcctVerified).ReadOnly = True
                grdMain.Columns(CAmountVerified).ReadOnly = True
                grdMain.Columns(CRecordPointer).ReadOnly = True
            End If
        Catch ex As Exception
        End Try

        Try
            ' The four save commands follow one rule: any mode except inspect.
            tsbSave.Enabled = Not booInspect
            mnuSave.Enabled = Not booInspect
            tsbSaveAndReturn.Enabled = Not booInspect
            mnuSaveAndReturn.Enabled = Not booInspect

            ' Change and extend are entered only from inspect mode with a stored PO. Inspect is
            ' offered back only from those two modes.
            tsbChange.Enabled = booInspect AndAlso booHavePO
            mnuChange.Enabled = booInspect AndAlso booHavePO
            tsbExtend.Enabled = booInspect AndAlso booHavePO
            mnuExtend.Enabled = booInspect AndAlso booHavePO
            tsbInspect.Enabled = booChange Or booExtend
            mnuInspect.Enabled = booChange Or booExtend

            ' Adding or changing an account goes through the dialog, outside add mode and only for
            ' a stored PO. Changing an account also needs at least one grid row.
            tsbAddAccount.Enabled = (booChange Or booExtend) AndAlso booHavePO
            mnuAddAccount.Enabled = (booChange Or booExtend) AndAlso booHavePO
            tsbChangeAccount.Enabled = (booChange Or booExtend) AndAlso booHavePO AndAlso grdMain.RowCount > 0
            mnuChangeAccount.Enabled = (booChange Or booExtend) AndAlso booHavePO AndAlso grdMain.RowCount > 0
            ' Rows can be deleted while adding or changing, but not in extend mode, which only
            ' adds to the account lines.
            tsbDeleteRow.Enabled = (booAdd Or booChange) AndAlso grdMain.RowCount > 0
            mnuDeleteRow.Enabled = (booAdd Or booChange) AndAlso grdMain.RowCount > 0
            ' The whole PO can be deleted only in change mode.
            tsbDeletePO.Enabled = booChange AndAlso booHavePO
            mnuDeletePO.Enabled = booChange AndAlso booHavePO

            tsbChangeOrder.Enabled = booInspect AndAlso booHavePO
            mnuChangeOrder.Enabled = booInspect AndAlso booHavePO
            tsbNotes.Enabled = booHavePO
            tsbPOQuickView.Enabled = booHavePO
            mnuPOQuickView.Enabled = booHavePO
            lnkAttachments.Enabled = booHavePO

            ' The copy, uncopy and mass-synch commands depend on the user's rights and are offered
            ' only in inspect mode.
            mnuPOCopy.Enabled = booInspect AndAlso _CanCopyPO
            mnuPOUnCopy.Enabled = booInspect AndAlso _CanUNCopyPO
            mnuMassSynch.Enabled = booInspect AndAlso UserSecurityManager.USERSEC_POCOPY.CanAccessCopy

            ' The override password matters only where funds are checked under hard posting, and
            ' once given it stays for the life of the form.
            mnuOverridePassword.Enabled = Not booInspect AndAlso Not _booOverrideMode AndAlso _BudCheckFlag = "H"

            ' Address browsing needs the vendor to have additional addresses. Taking one back into
            ' the header also needs header editing.
            Dim booAddresses As Boolean = VendorHasAddtlAddresses()
            tsFirstAdd.Enabled = booAddresses
            tsPrevAdd.Enabled = booAddresses
            tsNextAdd.Enabled = booAddresses
            tsLastAdd.Enabled = booAddresses
            tsReturnAdd.Enabled = booAddresses AndAlso booHeader
            mnuReturnAddr.Enabled = booAddresses AndAlso booHeader
        Catch ex As Exception
        End Try

        ' Browsing the main window's list is possible only outside add mode, with a frmMain owner.
        Try
            ' The menu items take the same tests, not the buttons' Enabled: a button reads as
            ' disabled while the form is (GetPurchaseOrder disables it while it loads).
            Dim booBrowse As Boolean = Not booAdd AndAlso TypeOf Me.Owner Is frmMain
            ' AndAlso stops before the CType when the owner is not a frmMain, so the cast cannot
            ' fail on a foreign owner.
            tsbFirst.Enabled = booBrowse AndAlso CType(Me.Owner, frmMain).FirstButtonEnabled
            mnuFirst.Enabled = booBrowse AndAlso CType(Me.Owner, frmMain).FirstButtonEnabled
            tsbPrevious.Enabled = booBrowse AndAlso CType(Me.Owner, frmMain).PreviousButtonEnabled
            mnuPrevious.Enabled = booBrowse AndAlso CType(Me.Owner, frmMain).PreviousButtonEnabled
            tsbNext.Enabled = booBrowse AndAlso CType(Me.Owner, frmMain).NextButtonEnabled
            mnuNext.Enabled = booBrowse AndAlso CType(Me.Owner, frmMain).NextButtonEnabled
            tsbLast.Enabled = booBrowse AndAlso CType(Me.Owner, frmMain).LastButtonEnabled
            mnuLast.Enabled = booBrowse AndAlso CType(Me.Owner, frmMain).LastButtonEnabled
        Catch ex As Exception
            ' Any failure reading the owner disables all browsing commands rather than leaving
            ' them in an earlier state.
            tsbFirst.Enabled = False
            mnuFirst.Enabled = False
            tsbPrevious.Enabled = False
            mnuPrevious.Enabled = False
            tsbNext.Enabled = False
            mnuNext.Enabled = False
            tsbLast.Enabled = False
            mnuLast.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Finds the budget posting rule for the PO year: "S" soft, "H" hard or "" none. The user's
    ''' year-specific flag wins, then the PXENCM flag, then the district's own.
    ''' </summary>
    Private Sub DeterminePostSoftHard()
        Dim strYear As String
        Try
            strYear = POYear
        Catch ex As Exception
            ' Before the form has its owner only the user's year is known.
            strYear = TELTANORClass.UserYear
        End Try

        ' The flag is reset first, so a district without "P" in its first flag position, or any
        ' exception, leaves no posting rule.
        _BudCheckFlag = ""
        Try
            If Mid(CurrentDistRecord.ActbalFlag, 1, 1) = "P" Then
                Dim strPostFlag As String = ""
                ' The three user kinds are tested in turn and a later match overwrites an earlier
                ' one. A user who is both a logon-site and a remote-entry user gets the remote
                ' flag.
                If _USERSEC_GUIPURCH.GlobalSiteUser Then
                    strPostFlag = UserSecurityManager.USERSEC_POXBAL.GlobalUserPostFlag(strYear)
                End If
                If _USERSEC_GUIPURCH.LogonSiteUser Then
                    strPostFlag = UserSecurityManager.USERSEC_POXBAL.LogonUserPostFlag(strYear)
                End If
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    strPostFlag = UserSecurityManager.USERSEC_POXBAL.RemoteUserPostFlag(strYear)
                End If
                If strPostFlag.Trim = "" Then
                    If _USERSEC_GUIPURCH.GlobalSiteUser Then
                        strPostFlag = _USERSEC_PXENCM.GlobalUserPostFlag
                    End If
                    If _USERSEC_GUIPURCH.LogonSiteUser Then
                        strPostFlag = _USERSEC_PXENCM.LogonUserPostFlag
                    End If
                    If _USERSEC_GUIPURCH.RemoteEntryUser Then
                        strPostFlag = _USERSEC_PXENCM.RemoteUserPostFlag
                    End If
                End If
                ' The district's own rule is the second character of its balance flag.
                If strPostFlag.Trim = "" Then
                    strPostFlag = Mid(CurrentDistRecord.ActbalFlag, 2, 1)
                End If
                ' Only "S" or "H" is kept. Any other value, such as a blank, leaves no rule.
                If strPostFlag.Trim = "S" OrElse strPostFlag.Trim = "H" Then
                    _BudCheckFlag = strPostFlag.Trim
                End If
            End If
        Catch ex As Exception
        End Try

        ' _PostSoft is True only for "S". Both no rule and "H" leave it False, which ValidPOData
        ' treats as hard posting for "SE".
        _PostSoft = (_BudCheckFlag = "S")
        ' Without hard posting there is nothing to override.
        mnuOverridePassword.Enabled = (_BudCheckFlag = "H")
    End Sub
#End Region

#Region "Status strip, toolbar and grid"
    Private Sub setUpStatusStrips()
        ' A new manager is created on each call, and the message panel it exposes is taken for
        ' custom painting.
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.SHOW, Mode)
        _tslEmployee = _SSManager.MessagePanel
        ' The message panel is drawn by hand on every paint.
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel
        ' In override mode the mode panel shows the mode followed by " - Override Mode".
        If _booOverrideMode Then _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
        ssStatus.BringToFront()
    End Sub

    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' Both brushes are disposed at the end of the paint.
        Dim myBrush As New SolidBrush(Color.LightBlue)
        Dim myBrush2 As New SolidBrush(Color.Black)
        Dim R As Rectangle

        Dim strFY As String = ""
        Dim strPONum As String = ""
        Dim strReqNum As String = ""
        Dim strVendor As String = ""

        ' A new PO has nothing on file yet, so only the background is drawn.
        If Mode <> DATA_FORM_MODE.FORM_ADD_MODE Then
            Try
                ' Existing POs without a number leave all four texts blank, so only the background
                ' is drawn.
                If CurrentPO.PONumber.Trim <> "" Then
                    strFY = "FY: " & CurrentPO.Year
                    strPONum = "PO: " & CurrentPO.PONumber
                    ' A requisition number of "000000" is shown as "n/a".
                    If CurrentPO.ReqNumber = "000000" Then
                        strReqNum = "RQ: n/a"
                    Else
                        strReqNum = "RQ: " & CurrentPO.ReqNumber
                    End If
                    ' The vendor part joins the vendor number, address number and the loaded
                    ' vendor's name.
                    strVendor = "VE: " & CurrentPO.Vendor & "/" & CurrentPO.VendorAddrNumber & "  " & _Vendor.Name
                End If
            Catch ex As Exception
            End Try
        End If

        With _tslEmployee
            e.Graphics.FillRectangle(myBrush, .ContentRectangle)
            R = .ContentRectangle
            Dim sizeFY As SizeF = e.Graphics.MeasureString(strFY, .Font)
            Dim sizePO As SizeF = e.Graphics.MeasureString(strPONum, .Font)
            Dim sizeReq As SizeF = e.Graphics.MeasureString(strReqNum, .Font)
            Dim sizeVen As SizeF = e.Graphics.MeasureString(strVendor, .Font)
            ' The texts run left to right from 5 pixels in, each 4 pixels after the previous one's
            ' measured width, and each is centred vertically. A 22-pixel panel with 15-pixel text
            ' draws at y = 3.5.
            Dim xpos As Single = 5.0F
            e.Graphics.DrawString(strFY, .Font, myBrush2, xpos, (R.Height - sizeFY.Height) / 2)
            xpos += sizeFY.Width + 4.0F
            e.Graphics.DrawString(strPONum, .Font, myBrush2, xpos, (R.Height - sizePO.Height) / 2)
            xpos += sizePO.Width + 4.0F
            e.Graphics.DrawString(strReqNum, .Font, myBrush2, xpos, (R.Height - sizeReq.Height) / 2)
            xpos += sizeReq.Width + 4.0F
            e.Graphics.DrawString(strVendor, .Font, myBrush2, xpos, (R.Height - sizeVen.Height) / 2)
        End With
        myBrush.Dispose()
        myBrush2.Dispose()
        ' The caption and the menu and toolbar order are set again on every paint of the panel.
        SetupFormCaption(Me, "Purchase Order Encumbering", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        Me.Controls.SetChildIndex(Me.mnuMain, 5)
        Me.Controls.SetChildIndex(Me.tsMain, 4)
    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        ' The status text stays until the next call replaces it.
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' Clears the status text; the reply handlers call it when a request ends.
    ''' </summary>
    Private Sub DisplayStatus()
        DisplayStatus("")
    End Sub

    Private Sub SetupToolbar()
        ' The shortcuts in these tooltips are display text only; this method binds no keys.
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbSaveAndReturn.ToolTipText = "Save and Return [F2]"
        tsbSaveAndReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbFirst.ToolTipText = "First [Shift + F5]"
        tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsbPrevious.ToolTipText = "Previous [F5]"
        tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbNext.ToolTipText = "Next [F6]"
        tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbLast.ToolTipText = "Last [Shift + F6]"
        tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsbGridOutput.ToolTipText = "Grid Output [Shift + F11]"
        tsbGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap

        tsbChange.ToolTipText = "Change Purchase Order [Ctrl + F9]"
        tsbChange.Image = TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap
        tsbExtend.ToolTipText = "Extend Purchase Order [Ctrl + F1]"
        tsbExtend.Image = TELTANORGlobal.GetTELTANORIcon("icoDOWN24").ToBitmap
        tsbInspect.ToolTipText = "Inspect Purchase Order [Ctrl + F5]"
        tsbInspect.Image = TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap
        tsbDeletePO.ToolTipText = "Delete Purchase Order [Ctrl + F8]"
        tsbDeletePO.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERSCLOSE24").ToBitmap
        tsbChangeOrder.ToolTipText = "Change Order [Ctrl + F2]"
        tsbChangeOrder.Image = TELTANORGlobal.GetTELTANORIcon("icoDOCRIGHTGREEN24").ToBitmap
        tsbPOQuickView.ToolTipText = "PO Quick View [Ctrl + F11]"
        tsbPOQuickView.Image = TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap
        ' Notes gets a tooltip but no image here.
        tsbNotes.ToolTipText = "Notes"
        tsbPDFMenu.ToolTipText = "View PDF Files"
        tsbPDFMenu.Image = TELTANORGlobal.GetTELTANORIcon("icoADOBE24").ToBitmap

        tsbDeleteRow.ToolTipText = "Delete Row [Ctrl + F7]"
        tsbDeleteRow.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap
        tsbAddAccount.ToolTipText = "Add Account"
        tsbAddAccount.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap
        tsbChangeAccount.ToolTipText = "Change Account"
        tsbChangeAccount.Image = TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap

        tsFirstAdd.ToolTipText = "First Address"
        tsFirstAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextAdd.ToolTipText = "Next Address"
        tsNextAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevAdd.ToolTipText = "Previous Address"
        tsPrevAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastAdd.ToolTipText = "Last Address"
        tsLastAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsReturnAdd.ToolTipText = "Return Address [F8]"
        tsReturnAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoGET24_D").ToBitmap

        btnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap
    End Sub

    ''' <summary>
    ''' Builds the account grid. The columns are added in the order of the grid index constants
    ''' (CLineNum .. CRecordPointer), which the rest of the form uses to address them.
    ''' </summary>
    Private Sub FormatMainGrid()
        With grdMain
            ' A fixed-width font keeps account numbers and amounts aligned in their columns.
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            ' Users may reorder columns on screen, which changes only the display order. The index
            ' constants keep addressing the same columns.
            .AllowUserToOrderColumns = True

            .Columns.Add("Line", "Line")
            .Columns(CLineNum).HeaderText = "Ln"
            .Columns(CLineNum).Width = 30
            .Columns(CLineNum).ReadOnly = True
            .Columns(CLineNum).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(CLineNum).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(CLineNum).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The lookup column has an empty header and a narrow width, so it takes little room
            ' beside the account.
            .Columns.Add(_LookupCol)
            .Columns(CAccountLookup).Name = "AcctLookup"
            .Columns(CAccountLookup).HeaderText = ""
            .Columns(CAccountLookup).Width = 20
            .Columns(CAccountLookup).SortMode = DataGridViewColumnSortMode.NotSortable

            ' The district record is used for the account setup, and the hidden account control is
            ' prepared before the account column is added.
            SetupGridAcct(grdMain, CurrentDistRecord)
            SetUpAccountLookup(internalAcctControl, False)
            .Columns.Add(_AcctCol)
            .Columns(CAccount).Name = "Account"
            ' Without a district record the header falls back to "Account"; otherwise it uses the
            ' district's account title.
            If Not _booDistrictFound Then
                .Columns(CAccount).HeaderText = "Account"
            Else
                .Columns(CAccount).HeaderText = CurrentDistRecord.AcctTitle
            End If
            .Columns(CAccount).Width = 400
            .Columns(CAccount).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(CAccount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(CAccount).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Amounts are typed with two decimals and commas, and may be negative (credits).
            .GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            .GlobalMoneyTextBox.DisplayDollarSign = False
            .GlobalMoneyTextBox.DisplayCommas = True
            .GlobalMoneyTextBox.MoneyPrecision = 2
            .GlobalMoneyTextBox.GridReturnUnformatted = False
            .GlobalMoneyTextBox.AllowNegativeNumbers = True
            .Columns.Add(_AmountCol)
            .Columns(CAmount).Name = "Amount"
            .Columns(CAmount).HeaderText = "Amount"
            .Columns(CAmount).Width = 130
            .Columns(CAmount).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(CAmount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(CAmount).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Pay status shows the descriptions of the PO status list filled by LoadDropDowns.
            _StatusCol.DataSource = _dtPOStatus
            _StatusCol.ValueMember = "Key"
            _StatusCol.DisplayMember = "Description"
            .Columns.Add(_StatusCol)
            .Columns(CStatus).Name = "PayStatus"
            .Columns(CStatus).HeaderText = "Pay Status"
            .Columns(CStatus).Width = 150
            .Columns(CStatus).ReadOnly = True
            .Columns(CStatus).SortMode = DataGridViewColumnSortMode.NotSortable

            ' Set True once the row's account passed validation.
            .Columns.Add(_CheckCol)
            .Columns(CAcctVerified).Name = "AcctVerified"
            .Columns(CAcctVerified).HeaderText = "OK"
            .Columns(CAcctVerified).Width = 30
            .Columns(CAcctVerified).ReadOnly = True
            .Columns(CAcctVerified).Visible = False

            ' The funds verification status of the row's amount (OK, BW, SE...).
            .Columns.Add("Funds", "Funds")
            .Columns(CAmountVerified).HeaderText = "Funds"
            .Columns(CAmountVerified).Width = 50
            .Columns(CAmountVerified).ReadOnly = True
            .Columns(CAmountVerified).SortMode = DataGridViewColumnSortMode.NotSortable

            ' Index of the row's line in CurrentPO.AccountClassInfo.
            .Columns.Add("RecordPointer", "RecordPointer")
            .Columns(CRecordPointer).ReadOnly = True
            .Columns(CRecordPointer).Visible = False

            ' A new PO starts with one empty line, which Shown fills with its defaults.
            If Mode = DATA_FORM_MODE.FORM_ADD_MODE AndAlso .RowCount = 0 Then
                .AddRow()
            End If
        End With
        ' Saved user settings are applied only after every column exists, so they can find each
        ' one.
        SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmPOInspectGrid")
        ' With all columns now present, the column guard in EnableDisableFields passes and the
        ' per-column read-only states are applied.
        EnableDisableFields()
    End Sub
#End Region

End Class
