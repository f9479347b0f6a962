' Validates edits in the purchase-order distribution grid and runs the form's toolbar and menu
' commands. When a cell is being left, an account-class edit is resolved or checked against the
' server, and an amount edit is run through a funds check; either one can cancel leaving the cell
' and sets flag columns in the row. The flags _booAccountChange and _booAmountChange, set
' elsewhere, gate this work, and _ErrorOnPseduoCode carries a failed pseudo-code into
' EditingControlShowing so the next editor is reset. Every toolbar handler uses the wait cursor to
' ignore a second click while one is running. GetPDFFiles rebuilds the PDF dropdowns for the
' current PO.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmPOInspect
    Inherits System.Windows.Forms.Form

    Private Sub grdMain_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles grdMain.CellValidating

        ' The status line is cleared on every validation, even while loading, so stale messages
        ' never outlive the cell they described.
        DisplayStatus("")

        ' While a new PO is being loaded, cell values are set by code and must not trigger server
        ' checks, message boxes or cancels.
        If _booLoadingNewPO Then Return

        Try
            ' The form is disabled so no other input arrives during server calls; the Finally
            ' block re-enables it on every path, including the Exit Sub below.
            Me.Enabled = False
            ' The grid is asked to commit the edit in progress before the cell values are read
            ' below.
            Me.grdMain.EndEdit()

            If e.ColumnIndex = 2 Then  'account class column
                If _booAccountChange Then
                    ' In pseudo mode the typed text lives in the editing control, so it is read
                    ' from there rather than from the cell value.
                    Dim AcctClassEditCtrl As TELTANORAccountClassEditingControl = CType(CType(sender, TELTANORGridNET).EditingControl, TELTANORAccountClassEditingControl)
                    Dim acct As String

                    'if true does all of the events below
                    If AcctClassEditCtrl.PseudoMode Then

                        ' Empty or blank input skips resolution, but the amount and funds status
                        ' below are still cleared.
                        acct = AcctClassEditCtrl.Text.ToString.Trim

                        'if the account is nothing or just spaces do nothing
                        If acct = Nothing OrElse acct.Trim = "" Then
                        Else

                            'convert acctclass from pseudo code to real
                            Dim resolvedAcct As String = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(EntryPoint._MySocketProxy, TELTANORClass.UserDiNo, TELTANORClass.UserYear, acct)
                            'test to make sure acct was set above  if not skip out of proc
                            If String.IsNullOrEmpty(resolvedAcct) Then
                                ' On failure the row is marked not OK and the cell edit is
                                ' cancelled, so the user stays in the cell.
                                MsgBox("That pseudo-code could not be resolved", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")

                                'set end ok to false, then set pseudocode back to false
                                grdMain.SetCellValue(5, e.RowIndex, False)
                                ' EditingControlShowing reads this flag the next time the account
                                ' editor appears, puts it back into pseudo mode and clears it.
                                _ErrorOnPseduoCode = True

                                'dont leave entry
                                e.Cancel = True

                            Else

                                'set real acct class, turn off pseudo code, and destory button
                                AcctClassEditCtrl.ToggleAccountMode()
                                ' The resolved class replaces the pseudo text; both the pseudo
                                ' code and the resolved class are recorded in the grid account
                                ' lists.
                                AcctClassEditCtrl.ClipText = resolvedAcct
                                modGlobal.AddPseudoToGridAccountList(acct)
                                'add acct to list 
                                modGlobal.AddAccountToGridAccountList(resolvedAcct, modGlobal.CurrentDistRecord)
                                'set row end ok to true and acctclass text
                                grdMain.SetCellValue(2, e.RowIndex, AcctClassEditCtrl.Text)
                                ' Column 5 holds the row's OK flag: True only after a successful
                                ' resolution or validation.
                                grdMain.SetCellValue(5, e.RowIndex, True)

                            End If
                        End If

                        'set external funds check to 0 if diff than original amt
                        grdMain.SetCellValue(6, e.RowIndex, "  ")
                        ' Any account change wipes the funds status (column 6) and the amount
                        ' (column 3), so the amount must be entered again and go through the
                        ' column-3 funds check against the new account.
                        grdMain.SetCellValue(3, e.RowIndex, "")

                        'calculate the total amount of pending purchase orders
                        CalculateTotalPOAmount()

                    Else    'normal acct processing

                        ' Outside pseudo mode the committed cell value is used; a Nothing or empty
                        ' value skips validation but still clears amount and status.
                        acct = CType(grdMain.Rows(e.RowIndex).Cells(grdMain.Columns(2).Index).Value, String)
                        If acct = Nothing OrElse acct.ToString = "" Then
                        Else

                            'need to set text in acctcontrol since ative gui doesn't move cursor to leave cell in proper way
                            Me.internalAcctControl.Text = acct

                            'validate chart of accounts
                            DisplayStatus("validating account ...")

                            'Evaluate Account Class
                            Dim _DistrictString As String = ""
                            ' GetDiYr2digits fills these with two-digit district and year strings;
                            ' an empty one on failure shows which part was not numeric.
                            Dim _YearString As String = ""

                            ' Exiting here leaves the cell without cancelling and skips the reset
                            ' of _booAccountChange below, so the flag is still set for the next
                            ' validation.
                            If GetDiYr2digits(Me.PODistrict, Me.POYear, _DistrictString, _YearString) = False Then
                                If _DistrictString = "" Then
                                    System.Windows.Forms.MessageBox.Show("non-numeric district number", "Validate Account 11", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ElseIf _YearString = "" Then
                                    System.Windows.Forms.MessageBox.Show("non-numeric year", "Validate Account 11", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                Exit Sub
                            End If

                            ' The check uses the control's ClipText, which is why the control's
                            ' Text was set from the cell just above.
                            Dim AccountClassValidInfo As AccountClassValidator.AccountClassFullValidationInfo = AccountClassValidator.GetAccountClassFullValidationInfo(EntryPoint._MySocketProxy, _DistrictString, _YearString, "PO", Me.internalAcctControl.ClipText)

                            ' The validator's ToString supplies the message shown both in the
                            ' status line and in the message box.
                            If AccountClassValidInfo.IsValidAccount = False Then
                                DisplayStatus(AccountClassValidInfo.ToString)

                                MsgBox(AccountClassValidInfo.ToString, MsgBoxStyle.OkOnly, "Purchase Order Encumbering")

                                'set row end ok to false
                                grdMain.SetCellValue(5, e.RowIndex, False)

                                'dont leave entry
                                e.Cancel = True

                            Else
                                'add acct to list 
                                modGlobal.AddAccountToGridAccountList(acct, modGlobal.CurrentDistRecord)

                                'leave everything good
                                DisplayStatus("")
                                ' The row is marked OK only after the server accepts the account.
                                grdMain.SetCellValue(5, e.RowIndex, True)
                            End If  'end of valid acct function call

                        End If    'end of no acctclass test

                        'set external funds check to 0 if diff than original amt
                        grdMain.SetCellValue(6, e.RowIndex, "  ")
                        grdMain.SetCellValue(3, e.RowIndex, "")

                        'calculate the total amount of pending purchase orders
                        CalculateTotalPOAmount()

                    End If    'end of pseudo mode test

                End If    ' end of account class change test
            End If    'end of account class column test

            ' Cleared after any column is validated, so one account change is checked at most
            ' once.
            _booAccountChange = False
            ' Column 3 is the amount; it is checked only when _booAmountChange is set.
            If e.ColumnIndex = 3 Then   'amount column
                If _booAmountChange Then
                    ' VB compares a string with Nothing as if it were "", so both a null and an
                    ' empty amount skip the funds check; the total is still recalculated.
                    Dim Amount As String = CType(grdMain.Rows(e.RowIndex).Cells(grdMain.Columns(3).Index).Value, String)
                    If Amount <> Nothing Then


                        'set default funds check status
                        Me._FundsVerificationStatus = "  "

                        'Need to set text in acctcontrol since ative gui doesn't move cursor to leave cell in 
                        Try
                            ' An empty account cell gives Nothing, and ToString then throws; the
                            ' Catch turns that into an empty account, which skips the funds check.
                            Me.internalAcctControl.Text = grdMain.GetCellValue(2, e.RowIndex).ToString
                        Catch ex As Exception
                            Me.internalAcctControl.Text = ""
                        End Try

                        'validate chart of accounts and funds check
                        If Me.internalAcctControl.Text.Trim <> ("") Then

                            'object part of account
                            Dim object_number As String = modGlobal.GetObjectPartOfAccountClass(internalAcctControl.ClipText, modGlobal.CurrentDistRecord)

                            'check to see if acctclass is a maint object
                            Dim CssfOption As GlobalServerCalls.CSSFOptionRecord
                            ' The option record gives the GlBeg to GlEnd range of object numbers
                            ' that are exempt from funds checking.
                            CssfOption = GlobalServerCalls.GetCSSFOptionRecord(EntryPoint._MySocketProxy)

                            Dim IsMaintObject As Boolean = False
                            Try
                                ' The range is inclusive: with GlBeg 5000 and GlEnd 5999, object
                                ' 5100 is exempt. A conversion error, such as a non-numeric object
                                ' part, leaves the account non-exempt, so it is still checked.
                                If CType(object_number, Integer) >= CType(CssfOption.Value.GlBeg, Integer) AndAlso CType(object_number, Integer) <= CType(CssfOption.Value.GlEnd, Integer) Then
                                    IsMaintObject = True
                                End If
                            Catch ex As Exception
                            End Try

                            ' Funds are checked only for a non-exempt object, when the district's
                            ' ActbalFlag starts with "P", and when the trimmed budget-check flag
                            ' is "S" or "H".
                            If IsMaintObject = False AndAlso Mid(modGlobal.CurrentDistRecord.ActbalFlag, 1, 1) = "P" AndAlso (Me._BudCheckFlag.Trim = "S" Or Me._BudCheckFlag.Trim = "H") Then
                                'check for sufficient funds
                                FundsVerification(Amount, Me.internalAcctControl.ClipText)

                                ' FundsVerification leaves its result in _FundsVerificationStatus.
                                ' A code not tested below, including the default two spaces,
                                ' leaves column 6 untouched and lets the user leave the cell.
                                If Me._FundsVerificationStatus = "OK" Then
                                    'good nothing needs to be done
                                    grdMain.SetCellValue(6, e.RowIndex, Me._FundsVerificationStatus)
                                ElseIf Me._FundsVerificationStatus = "LE" Then
                                    'error condition for the acct class entered
                                    MsgBox("Error: Lockout found for acctclass - cannot post.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                                    grdMain.SetCellValue(6, e.RowIndex, Me._FundsVerificationStatus)
                                    ' "LE" always blocks leaving the cell, whatever the override
                                    ' mode.
                                    e.Cancel = True

                                ElseIf Me._FundsVerificationStatus = "BW" Then
                                    'insufficient funds but the posting flag is set to soft
                                    MsgBox("Warning: Insufficient funds on BB summary record.", MsgBoxStyle.YesNo, "Purchase Order Encumbering")
                                    ' The answer to this Yes/No box is not read; the row keeps the
                                    ' "BW" status and the cell can be left.
                                    grdMain.SetCellValue(6, e.RowIndex, Me._FundsVerificationStatus)

                                ElseIf Me._FundsVerificationStatus = "BE" Then
                                    'insufficient funds with a hard posting flag
                                    If Me._booOverrideMode = False Then
                                        MsgBox("Error: Insufficient funds on BB summary record.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                                        grdMain.SetCellValue(6, e.RowIndex, Me._FundsVerificationStatus)
                                        ' With override mode on, "BE" shows nothing, writes no
                                        ' status and lets the cell be left.
                                        e.Cancel = True
                                    End If

                                ElseIf Me._FundsVerificationStatus = "SE" Then
                                    'sufficient summary funds but insufficient ACCOUNT funds
                                    If _PostSoft = True Then
                                        MsgBox("Warning: Insufficient funds on standard ACCOUNT record.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                                        ' With _PostSoft set, an "SE" result is only a warning;
                                        ' otherwise it blocks like "BE", unless override mode is
                                        ' on.
                                        grdMain.SetCellValue(6, e.RowIndex, Me._FundsVerificationStatus)
                                    Else
                                        If Me._booOverrideMode = False Then
                                            MsgBox("Error: Insufficient funds on standard ACCOUNT record.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
                                            grdMain.SetCellValue(6, e.RowIndex, Me._FundsVerificationStatus)
                                            e.Cancel = True
                                        End If
                                    End If

                                ElseIf Me._FundsVerificationStatus = "NA" Then
                                    'do not check the budget balance
                                    grdMain.SetCellValue(6, e.RowIndex, Me._FundsVerificationStatus)

                                End If

                            End If
                        End If
                    End If

                    'Calculate total amount for pending POs
                    CalculateTotalPOAmount()

                End If
            End If

            ' Cleared after every validation, whichever column it was for, like the account flag
            ' above.
            _booAmountChange = False

        Catch ex As Exception
        Finally
            ' Any exception in the block is swallowed; re-enabling here keeps the form usable
            ' after a failed server call.
            Me.Enabled = True
        End Try

    End Sub
    Private Sub grdMain_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdMain.EditingControlShowing

        Try
            Dim c As System.Windows.Forms.Control = e.Control
            ' The exact type is compared, so a subclass of the editing control is not handled
            ' here.
            If c.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl) Then
                Dim TELTANORAcct As TELTANORAccountClass = TryCast(c, TELTANORAccountClass)
                If TELTANORAcct Is Nothing Then Exit Sub
                ' After a failed pseudo-code lookup the editor shows up in account mode; it is
                ' switched back to pseudo mode and its internal account is cleared before the flag
                ' is reset.
                If _ErrorOnPseduoCode = True AndAlso TELTANORAcct.PseudoMode = False Then
                    TELTANORAcct.ToggleAccountMode()
                    TELTANORAcct.ClearInternalAcctForError()
                    _ErrorOnPseduoCode = False
                End If
                ' Users allowed pseudo codes get an empty editor that starts in pseudo mode; a
                ' control that already holds an account stays as it is.
                If modGlobal._USERSEC_GUIPURCH.UsePseduoCode AndAlso TELTANORAcct.ClipText.Trim = "" AndAlso TELTANORAcct.PseudoMode = False Then
                    TELTANORAcct.ToggleAccountMode()
                    _ErrorOnPseduoCode = False
                End If

                ' Runs for each account editor that gets this far, after the mode changes above.
                InitialLoadOfAccountClass(TELTANORAcct)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sums the amount column of every grid row and shows the result in txtTotalPO; it is called
    ''' after each account or amount validation.
    ''' </summary>
    Private Sub CalculateTotalPOAmount()
        'this sets the total estimated amount of the purchase order

        Dim sum_amount As Double = 0.0
        ' A cell that cannot be converted to Double, such as an empty amount, adds 0. For amounts
        ' "10.50", "" and "4" the total is 14.50.
        Dim amt As Double = 0.0
        Dim iSearch As Integer = 0

        'Calculate total amount for pending POs
        For iSearch = 1 To grdMain.RowCount
            ' Reset each pass so a failed conversion cannot add the previous row's amount again.
            amt = 0
            Try
                ' The loop counts from 1, so the row index is iSearch - 1.
                amt = CType(grdMain.GetCellValue(3, iSearch - 1), Double)
            Catch ex As Exception
            End Try
            sum_amount = amt + sum_amount

        Next

        ' The "C" format uses the current culture's currency symbol and decimals.
        txtTotalPO.Text = String.Format("{0:C}", sum_amount)

    End Sub
    Private Sub mnuDeleteRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteRow.Click, tsbDeleteRow.Click
        ' The wait cursor marks a command that is still running; a second click in that time is
        ' ignored, and the Finally block always restores the default cursor.
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            DeleteRowFromGrid()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsbChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbChange.Click, mnuChange.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Setting Mode switches the form into change mode; the same pattern is used for extend
            ' and inspect mode below.
            Me.Mode = DATA_FORM_MODE.CHANGE_MODE
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub
    Private Sub tsbExtend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExtend.Click, mnuExtend.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Mode = DATA_FORM_MODE.EXTEND_MODE
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub
    Private Sub tsbInspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInspect.Click, mnuInspect.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            If _booDirty Then
                ' Only Cancel keeps the current mode; any other answer goes on to set inspect
                ' mode.
                If MsgBox("You have unsaved changes in this form. Do you want to save them before leaving change mode?", MsgBoxStyle.OkCancel, "Purchase Order Encumbering") = MsgBoxResult.Cancel Then Exit Sub
            End If
            Me.Mode = DATA_FORM_MODE.INSPECT_MODE
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub
    Private Sub mnuGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbGridOutput.Click, mnuGridOutput.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            grdMain.OutputGrid()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub
    Private Sub tsbSaveAndReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveAndReturn.Click, mnuSaveAndReturn.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' saveStarted is a second guard against starting a save while one is still running.
            If Me.saveStarted Then Exit Sub  'do not run again until last run is complete
            Me.saveStarted = True
            ' The save-and-return command passes True; the plain save command below passes False.
            SaveData(True)
        Catch ex As Exception
        Finally
            Me.saveStarted = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            If Me.saveStarted Then Exit Sub  'do not run again until last run is complete
            Me.saveStarted = True
            SaveData(False)
        Catch ex As Exception
        Finally
            Me.saveStarted = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirst.Click, mnuFirst.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The owner must be a frmMain; if the cast fails, the error is swallowed and nothing
            ' moves. After the owner's grid selection changes, the status strips and then the PO
            ' are reloaded.
            CType(Me.Owner, frmMain).MoveToFirstInGrid()
            setUpStatusStrips()
            GetPurchaseOrder()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click, mnuPrevious.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            CType(Me.Owner, frmMain).MoveToPreviousInGrid()
            setUpStatusStrips()
            GetPurchaseOrder()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNext.Click, mnuNext.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            CType(Me.Owner, frmMain).MoveToNextInGrid()
            setUpStatusStrips()
            GetPurchaseOrder()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLast.Click, mnuLast.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            CType(Me.Owner, frmMain).MoveToLastInGrid()
            setUpStatusStrips()
            GetPurchaseOrder()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click, mnuExit.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Closing can raise the form's closing events; any error from them is swallowed here.
            Me.Close()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, mnuPrint.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            TELTANORFormPrinter.PrintForm(Me, True, True)
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the toolbar and menu-strip PDF dropdowns from the server's "P" and "C" records for
    ''' CurrentPO. The menus are enabled only if at least one record comes back.
    ''' </summary>
    Private Sub GetPDFFiles()

        'clear out current records
        Me.tsbPDFMenu.Enabled = False
        Me.tsmPDFMenu.Enabled = False

        ' Both menus are cleared first so entries from the previously shown PO never remain, even
        ' when the new PO has no PDFs.
        Me.tsbPDFMenu.DropDownItems.Clear()
        Me.tsmPDFMenu.DropDownItems.Clear()

        ' A blank PO number or "000000" means there is no saved record, so the menus stay empty
        ' and disabled.
        If Not Me.CurrentPO.PONumber.Trim = "" AndAlso Not Me.CurrentPO.PONumber = "000000" Then
            'if this is a valid record then get the associated
            Me.P_PDFData = New GlobalServerCalls.PDFData
            Me.P_PDFData.District = Me.CurrentPO.District
            ' The server lookup uses a four-digit year built from the PO's stored year.
            Me.P_PDFData.POYear = modGlobal.GetFourDigitYear(Me.CurrentPO.Year)
            Me.P_PDFData.PONumber = Me.CurrentPO.PONumber
            Me.P_PDFData.RecType = "P"
            ' GetPDFRecord fills Records on the same PDFData object; Nothing means there are no
            ' PDFs of this type.
            GlobalServerCalls.GetPDFRecord(Me.P_PDFData)

            If Not IsNothing(Me.P_PDFData.Records) Then
                Me.tsbPDFMenu.Enabled = True
                Me.tsmPDFMenu.Enabled = True
                ' UBound is the last index, so the loop covers every record, starting at 0.
                For i As Integer = 0 To UBound(Me.P_PDFData.Records)
                    Dim strName As String = "tsbPDFMenu_P" & i.ToString
                    ' Each item's name carries the record type letter and the index, such as
                    ' "tsbPDFMenu_P0". Both menus get the same text and share tsbPDFMenu_Click.
                    Me.tsbPDFMenu.DropDownItems.Add(modGlobal.BuildPDFDropdownDescription(Me.P_PDFData, i), Nothing, AddressOf Me.tsbPDFMenu_Click).Name = strName
                    strName = "tsmPDFMenu_P" & i.ToString
                    Me.tsmPDFMenu.DropDownItems.Add(modGlobal.BuildPDFDropdownDescription(Me.P_PDFData, i), Nothing, AddressOf Me.tsbPDFMenu_Click).Name = strName
                Next
            End If

            ' The "C" records are read the same way and added after the "P" entries in both menus.
            Me.C_PDFData = New GlobalServerCalls.PDFData
            Me.C_PDFData.District = Me.CurrentPO.District
            Me.C_PDFData.POYear = modGlobal.GetFourDigitYear(Me.CurrentPO.Year)
            Me.C_PDFData.PONumber = Me.CurrentPO.PONumber
            Me.C_PDFData.RecType = "C"
            GlobalServerCalls.GetPDFRecord(Me.C_PDFData)

            If Not IsNothing(Me.C_PDFData.Records) Then
                Me.tsbPDFMenu.Enabled = True
                Me.tsmPDFMenu.Enabled = True
                For i As Integer = 0 To UBound(Me.C_PDFData.Records)
                    ' A name such as "tsbPDFMenu_C2" stands for index 2 of C_PDFData.Records.
                    Dim strName As String = "tsbPDFMenu_C" & i.ToString
                    Me.tsbPDFMenu.DropDownItems.Add(modGlobal.BuildPDFDropdownDescription(Me.C_PDFData, i), Nothing, AddressOf Me.tsbPDFMenu_Click).Name = strName
                    strName = "tsmPDFMenu_C" & i.ToString
                    Me.tsmPDFMenu.DropDownItems.Add(modGlobal.BuildPDFDropdownDescription(Me.C_PDFData, i), Nothing, AddressOf Me.tsbPDFMenu_Click).Name = strName
                Next
            End If


        End If


    End Sub
End Class
