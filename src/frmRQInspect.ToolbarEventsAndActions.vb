' Handles the requisition form's control events and its toolbar and menu commands. Edits to fields
' and grid cells set _IsDirty, which the Inspect command checks before leaving edit mode. Most
' command handlers use the form's wait cursor as a re-entry guard, and the three save commands
' also share the saveStarted flag. The workflow functions (print date reset, return, hold,
' sign-off, transfer) call a CurrentReq method once with True, ask the user to confirm, then call
' it again with False, reloading the requisition through GetRequisition on success.
Option Strict Off
Option Explicit On
Imports TELTANORSystem.TELTANORNetBase
Imports System.Linq
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GenClasses.TELTANORString

Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

#Region " Form Events "

    ''' <summary>
    ''' Runs after the vendor box passes validation. The vendor code is normalised before it is
    ''' compared, so a typed "123" becomes "000123" and then matches a stored "000123". Blank input
    ''' is left unpadded.
    ''' </summary>
    Private Sub txtVendor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendor.Validated
        Dim strTemp As String
        If txtVendor.Text.Trim <> "" Then
            txtVendor.Text = txtVendor.Text.PadLeft(6, "0"c)
        End If
        ' Addresses, ship percent and conflicts are reloaded only when the code differs from
        ' _VendorFieldValue, so tabbing through an unchanged vendor does not repeat the lookups.
        If _VendorFieldValue <> txtVendor.Text Then
            VendorAddresses()
            ' The check is a substring test against "IY", so a Deleted flag of "I" or "Y" marks
            ' the vendor as deleted. A null or empty flag is skipped first, because an empty
            ' string is a substring of any string.
            If Not String.IsNullOrEmpty(_Vendor.Deleted) AndAlso "IY".Contains(_Vendor.Deleted) Then
                strTemp = "The Vendor is not valid, it is deleted."
                MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
                Me.txtVenAddress.Text = ""
                Me.txtRemitAddress.Text = ""
            Else
                GetAdditionalAddress()
                ' Cleared before it is refilled so a percentage left from the previous vendor does
                ' not remain when the new vendor has no ShipPct.
                txtShipPercent.Text = ""
                If Not IsNothing(_Vendor.ShipPct) Then
                    txtShipPercent.Text = _Vendor.ShipPct
                End If
                GetVendorconflicts()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Configures the shared VendorLookupWrapper and opens the vendor lookup screen. The wait
    ''' cursor doubles as a busy flag, so a second click while loading returns at once.
    ''' </summary>
    Private Sub btnVendorLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVendorLookup.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Dim i As Integer
        Dim strTemp As String
        Try
            Me.Cursor = Cursors.WaitCursor
            DisplayStatus("Loading vendor lookup..")
            _SSManager.setStatusMessage("Loading vendor lookup..")
            _SSManager.MessagePanel.Visible = True
            Cursor.Current = Cursors.WaitCursor
            ' Lets the status messages and cursor repaint before the slower lookup initialisation
            ' starts.
            Application.DoEvents()
            VendorLookupWrapper.SessionID = TELTANORClass.SessionID
            DisplayStatus("Loading vendor lookup....")
            _SSManager.setStatusMessage("Loading vendor lookup....")
            VendorLookupWrapper.VendorServerPort = TELTANORClass.Port
            ' A new requisition uses the signed-in user's district and year. An existing one uses
            ' the requisition's own district and year, so the vendor list matches the record being
            ' edited.
            If Mode = DATA_FORM_MODE.ADD_MODE Then
                VendorLookupWrapper.UserDI = TELTANORClass.UserDiNo
                VendorLookupWrapper.UserYR = TELTANORClass.UserYear
            Else
                VendorLookupWrapper.UserDI = CurrentReq.District
                VendorLookupWrapper.UserYR = CurrentReq.Year
            End If
            VendorLookupWrapper.UserSite = TELTANORClass.UserSite
            VendorLookupWrapper.DATAName = "VendorList0"
            VendorLookupWrapper.DontReturnVendor = False
            VendorLookupWrapper.VendorMaint = False
            VendorLookupWrapper.ReturnVendorAddress = True
            DisplayStatus("Loading vendor lookup......")
            _SSManager.setStatusMessage("Loading vendor lookup......")
            ' A non-zero result is treated as "lookup already open": the user is told to close it
            ' and the screen is not shown.
            i = VendorLookupWrapper.InitLookup()
            DisplayStatus("Loading vendor lookup........")
            _SSManager.setStatusMessage("Loading vendor lookup........")
            If i <> 0 Then
                strTemp = "TELTANORVendorLookup is currently in use - Please close current TELTANORVendorLookup screen"
                MsgBox(strTemp, MsgBoxStyle.OkOnly)
            Else
                _SSManager.clearStatusMessage()
                VendorLookupWrapper.ShowLookUp(Nothing)
                ' The worker starts only if it is idle, because RunWorkerAsync on a busy
                ' BackgroundWorker throws.
                If Not BackgroundWorker1.IsBusy Then
                    BackgroundWorker1.RunWorkerAsync()
                End If
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            _SSManager.clearStatusMessage()
            DisplayStatus("Loading vendor lookup failed.")
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Requisition Entry")

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs the override password prompt under the wait-cursor guard. Exceptions are swallowed, so
    ''' a failure leaves the form unchanged.
    ''' </summary>
    Private Sub mnuOverridePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOverridePassword.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            ValidateOverride(True)
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' This handler and those that follow only raise _IsDirty. The flag is never cleared here, so
    ''' even a change back to the original value still counts as unsaved.
    ''' </summary>
    Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtSubmittedBy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSubmittedBy.TextChanged
        _IsDirty = True
    End Sub

    Private Sub dtpMiscDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpMiscDate.TextChanged
        _IsDirty = True
    End Sub

    Private Sub dtpMiscDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpMiscDate.ValueChanged
        _IsDirty = True
    End Sub

    Private Sub dtpDelDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDelDate.TextChanged
        _IsDirty = True
    End Sub

    Private Sub dtpDelDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDelDate.ValueChanged
        _IsDirty = True
    End Sub

    Private Sub dtpRemoteDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpRemoteDate.TextChanged
        _IsDirty = True
    End Sub

    Private Sub dtpRemoteDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpRemoteDate.ValueChanged
        _IsDirty = True
    End Sub

    Private Sub cboStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _IsDirty = True
    End Sub

    Private Sub txtVendor_TextChanged(sender As Object, e As EventArgs) Handles txtVendor.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtPOType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _IsDirty = True
    End Sub

    Private Sub cboPOType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _IsDirty = True
    End Sub

    ''' <summary>
    ''' Records which kind of grid edit is pending. Column 2 holds the account and column 3 the
    ''' percentage; CellValidated reads _booPercentChange. Edits in other columns leave both flags
    ''' and _IsDirty untouched.
    ''' </summary>
    Private Sub grdMain_Dirty(Reason As String) Handles grdMain.Dirty
        Try
            If grdMain.GetCurrentColumn = 2 Then
                _booAccountChange = True
                _IsDirty = True
            End If
            If grdMain.GetCurrentColumn = 3 Then
                _booPercentChange = True
                _IsDirty = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Validates the percentage cell after an edit, but not while a new requisition is loading and
    ''' only when _booCellNeedsEdited is set.
    ''' </summary>
    Private Sub grdMain_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellValidated
        Dim strTemp As String
        If Not (_booLoadingNewReq) Then
            If _booCellNeedsEdited Then
                If e.ColumnIndex = 3 Then
                    If _booPercentChange = True Then
                        Try
                            ' A value such as 150 shows the warning, but the cell keeps its value.
                            ' A non-numeric entry makes CDbl throw, and that exception is
                            ' swallowed with no message.
                            If CDbl(grdMain.Rows(e.RowIndex).Cells(grdMain.Columns(3).Index).Value) > 100 Then
                                strTemp = "The maximum percentage allowed is 100."
                                MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End If
                ' Reset whenever _booCellNeedsEdited holds, whatever the column, so a stale
                ' percent flag cannot trigger the check on a later cell.
                _booPercentChange = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a grid line with default values, then puts the user into edit mode on its account
    ''' cell.
    ''' </summary>
    Private Sub tsbAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddRow.Click, mnuAddRow.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Dim Line As Integer
        Dim oCell As DataGridViewCell
        Try
            Me.Cursor = Cursors.WaitCursor
            grdMain.AddRow()
            ' RowCount is read after AddRow, so the new row is at index Line - 1. The third row,
            ' for example, gets the label "3." at index 2.
            Line = grdMain.RowCount
            grdMain.SetCellValue(0, Line - 1, CStr(Line) + ".")
            grdMain.SetCellValue(1, Line - 1, "L")
            grdMain.SetCellValue(3, Line - 1, ".00")
            ' The district's preset account is right-padded with spaces to AcctclassLen before
            ' formatting, so the account control always receives a full-width class value.
            grdMain.SetCellValue(2, Line - 1, internalAcctControl.FormatAcct(CurrentDistRecord.AcctPreset.PadRight(CurrentDistRecord.AcctclassLen, " "c)))
            ' Called before the cell is selected so that the ReadOnly check below sees the field
            ' state for the new row.
            EnableDisableFields()
            'select the Acct cell
            oCell = grdMain(2, Line - 1)
            If oCell IsNot Nothing Then
                If Not oCell.ReadOnly Then
                    ' Marks the cell move as program-driven while selection and edit mode are
                    ' forced. The Finally block clears the flag even if a step throws.
                    _ProgramMovingToCell = True
                    grdMain.ClearSelection()
                    oCell.Selected = True
                    grdMain.GotoCell(Line - 1, 2, False)
                    grdMain.CurrentCell = oCell
                    oCell.Selected = True
                    grdMain.BeginEdit(True)
                End If
            End If
        Catch ex As Exception

        Finally
            _ProgramMovingToCell = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Removes the current grid line through DeleteRowFromGrid. Errors are swallowed by the inner
    ''' Try, so the user gets no message.
    ''' </summary>
    Private Sub tsbDeleteRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteRow.Click, mnuDeleteRow.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            Try
                DeleteRowFromGrid()
            Catch ex As Exception

            End Try
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Switches an existing requisition into update mode when CurrentReq allows it.
    ''' </summary>
    Private Sub tsbChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbChange.Click, mnuChange.Click

        If Me.Cursor = Cursors.WaitCursor Then Return
        Dim Saved As Boolean

        Try
            ' With the "W" error type, the user's security setting only warns: Cancel aborts, and
            ' OK continues. This check runs before the wait cursor is set.
            If DIYRPOXDSecurity.CanUpdateReqErrorType = "W" AndAlso MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            ' A blank requisition number means nothing is loaded, so there is nothing to change.
            If "".Equals(CurrentReq.ReqNumber.Trim()) Then
                Exit Sub
            End If
            Saved = False
            ' Drafts pass True to IsUpdatable, other requisitions pass False. On refusal,
            ' CheckUpdateError is shown in the status bar and the mode stays as it was.
            If CurrentReq.IsADraft Then
                Saved = True
            End If
            If CurrentReq.IsUpdatable(Saved) Then
                Mode = DATA_FORM_MODE.UPDATE_MODE
            Else
                DisplayStatus(CurrentReq.CheckUpdateError)
            End If

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Returns the form to inspect mode. Unsaved edits first raise a Yes/No/Cancel prompt.
    ''' </summary>
    Private Sub tsbInspect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbInspect.Click, mnuInspect.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Dim result As DialogResult
        Try
            Me.Cursor = Cursors.WaitCursor
            If _IsDirty Then
                result = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?",
                                         "Save Dialog",
                                         MessageBoxButtons.YesNoCancel,
                                         MessageBoxIcon.Question)
                If result = DialogResult.Cancel Then
                    Exit Sub
                ElseIf result = DialogResult.Yes Then
                    SaveData(False)
                    If Not CurrentReq.UpdateSuccessful Then
                        Exit Sub
                    End If
                End If
            End If
            Mode = DATA_FORM_MODE.INSPECT_MODE
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbGridOutput.Click, mnuGridOutput.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            grdMain.OutputGrid()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Saves with the True argument to SaveData. saveStarted is a second guard against a save
    ''' starting while one is running, and the Finally block always clears it, even when the save
    ''' throws.
    ''' </summary>
    Private Sub tsbSaveAndReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveAndReturn.Click, mnuSaveAndReturn.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            If saveStarted Then
                Exit Sub
            End If
            saveStarted = True

            SaveData(True)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Requisition Entry")

        Finally
            saveStarted = False
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Saves through SaveDraft under the same saveStarted and cursor guards. Errors are shown to
    ''' the user rather than swallowed.
    ''' </summary>
    Private Sub tsbSaveDraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveDraft.Click, mnuSaveDraft.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            If saveStarted Then
                Exit Sub
            End If
            saveStarted = True

            SaveDraft()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Requisition Entry")

        Finally
            saveStarted = False
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Saves with the False argument to SaveData. The guards and error reporting are the same as
    ''' for Save and Return.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            If saveStarted Then
                Exit Sub
            End If
            saveStarted = True

            SaveData(False)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Requisition Entry")

        Finally
            saveStarted = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Moves the owner's grid selection first, then refreshes the status strips and reloads, so
    ''' GetRequisition picks up the newly selected row. If the owner is not a frmMain, DirectCast
    ''' throws and the exception is swallowed.
    ''' </summary>
    Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirst.Click, mnuFirst.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            DirectCast(Owner, frmMain).MoveToFirstInGrid()
            setUpStatusStrips()
            GetRequisition()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same order as First: move the owner's selection, refresh the strips, then reload the
    ''' requisition.
    ''' </summary>
    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click, mnuPrevious.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            DirectCast(Owner, frmMain).MoveToPreviousInGrid()
            setUpStatusStrips()
            GetRequisition()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same order as First: move the owner's selection, refresh the strips, then reload the
    ''' requisition.
    ''' </summary>
    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNext.Click, mnuNext.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            DirectCast(Owner, frmMain).MoveToNextInGrid()
            setUpStatusStrips()
            GetRequisition()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same order as First: move the owner's selection, refresh the strips, then reload the
    ''' requisition.
    ''' </summary>
    Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLast.Click, mnuLast.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            DirectCast(Owner, frmMain).MoveToLastInGrid()
            setUpStatusStrips()
            GetRequisition()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Closing goes through Me.Close, so the form's normal closing events still run.
    ''' </summary>
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click, mnuExit.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Close()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prints an image of this form through the shared form printer.
    ''' </summary>
    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, mnuPrint.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Try
            Me.Cursor = Cursors.WaitCursor
            TELTANORFormPrinter.PrintForm(Me, True, True)
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change history for the current requisition as a modal dialog.
    ''' </summary>
    Private Sub tslChangeOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tslChangeOrder.Click
        If Me.Cursor = Cursors.WaitCursor Then Return
        Dim frmChangeHistory As frmChangeHistory
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The district is zero-padded to three characters ("7" becomes "007") and the year is
            ' widened by GetFourDigitYear before both are passed to the history form.
            frmChangeHistory = New frmChangeHistory(CurrentReq.District.PadLeft(3, "0"c), GetFourDigitYear(CurrentReq.Year), CurrentReq.PONumber, CurrentReq.ReqNumber)
            Try
                frmChangeHistory.ShowDialog(Me)
            Catch ex As Exception

            Finally
                ' The dialog is disposed in its own Finally block, so it is released even if
                ' ShowDialog throws.
                frmChangeHistory.Dispose()
            End Try
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' With the override checked, the PO number box is emptied for manual entry. With it unchecked,
    ''' the "*New*" placeholder comes back. EnableDisableFields then updates which fields are
    ''' editable.
    ''' </summary>
    Private Sub chkPOOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPOOverride.CheckedChanged
        Try
            If chkPOOverride.Checked Then
                txtPONumber.Text = ""
            Else
                txtPONumber.Text = "*New*"
            End If
            EnableDisableFields()
        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds the attachments link text. The requisition flag comes first even though the PO flag
    ''' is the first parameter: a requisition with attachments and a PO without gives "Attachment
    ''' Req/PO: Y/N".
    ''' </summary>
    Private Sub QuickViewRecordsChanged(ByVal booPOHasAttach As Boolean, ByVal booRQHasAttach As Boolean)
        Dim strPO As String
        Dim strRQ As String

        strPO = "N"
        strRQ = "N"
        If booPOHasAttach = True Then
            strPO = "Y"
        End If
        If booRQHasAttach = True Then
            strRQ = "Y"
        End If
        lnkAttachments.Text = "Attachment Req/PO: " & strRQ & "/" & strPO
    End Sub

    ''' <summary>
    ''' Two-phase action: the first call, with True, acts as a gate. If it fails, its error is shown
    ''' and nothing is asked. If it passes, the user confirms, and the second call, with False,
    ''' performs the reset and then reloads the requisition. The form is disabled during the steps
    ''' and re-enabled on the failure and cancel paths. Every path returns "".
    ''' </summary>
    Private Function ResetPrintDate() As String
        Const booclear = True
        Const bookeep = False
        Dim strTemp As String

        Me.Enabled = False
        If CurrentReq.ResetPrintDateCall(booclear) = False Then
            strTemp = CurrentReq.ResetPrintError
            MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            DisplayStatus("Reset print date failed.")
            Return ""
        Else
            If MsgBox("Do you want to reset the requisitions print date?", MsgBoxStyle.YesNo, "Requisition Entry") = MsgBoxResult.Yes Then
                If CurrentReq.ResetPrintDateCall(bookeep) = False Then
                    strTemp = CurrentReq.ResetPrintError
                    MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
                    Me.Enabled = True
                    DisplayStatus("Reset print date failed.")
                    Return ""
                Else
                    GetRequisition()
                    DisplayStatus("Reset print date Successful.")
                End If
            Else
                Me.Enabled = True
                DisplayStatus("Reset print date cancelled.")
            End If
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Same two-phase pattern as ResetPrintDate: a True call gates, the user confirms, then a False
    ''' call acts and GetRequisition reloads. Errors come from ReturnToOriginatorError.
    ''' </summary>
    Private Function ReturnToOriginator() As String
        Const booclear = True
        Const bookeep = False
        Dim strTemp As String
        Me.Enabled = False
        If CurrentReq.ReturnToOriginatorCall(booclear) = False Then
            strTemp = CurrentReq.ReturnToOriginatorError
            MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            DisplayStatus("Return to Originator failed.")
            Return ""
        Else
            If MsgBox("Do you want to return the requisition to the originator?", MsgBoxStyle.YesNo, "Requisition Entry") = MsgBoxResult.Yes Then
                If CurrentReq.ReturnToOriginatorCall(bookeep) = False Then
                    strTemp = CurrentReq.ReturnToOriginatorError
                    MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
                    Me.Enabled = True
                    DisplayStatus("Return to Originator failed.")
                    Return ""
                Else
                    GetRequisition()
                    DisplayStatus("Return to Originator Successful.")
                End If
            Else
                Me.Enabled = True
                DisplayStatus("Return to Originator cancelled.")
            End If
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Same gate, confirm, act and reload sequence, using HoldForReviewCall and its error text.
    ''' </summary>
    Private Function HoldForReview() As String
        Const booclear = True
        Const bookeep = False
        Dim strTemp As String
        Me.Enabled = False

        If CurrentReq.HoldForReviewCall(booclear) = False Then
            strTemp = CurrentReq.HoldForReviewError
            MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            DisplayStatus("Hold for Review failed.")
            Return ""
        Else
            If MsgBox("Do you want to hold the requisition for review?", MsgBoxStyle.YesNo, "Requisition Entry") = MsgBoxResult.Yes Then
                If CurrentReq.HoldForReviewCall(bookeep) = False Then
                    strTemp = CurrentReq.HoldForReviewError
                    MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
                    Me.Enabled = True
                    DisplayStatus("Hold for Review failed.")
                    Return ""
                Else
                    GetRequisition()
                    DisplayStatus("Hold for Review Successful.")
                End If
            Else
                Me.Enabled = True
                DisplayStatus("Hold for Review cancelled.")
            End If
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Same gate, confirm, act and reload sequence, using SignOffToPurchasingCall and
    ''' SignoffToPurchError.
    ''' </summary>
    Private Function SignOffToPurchasing() As String

        Const booclear = True
        Const bookeep = False
        Dim strTemp As String
        Me.Enabled = False
        If CurrentReq.SignOffToPurchasingCall(booclear) = False Then
            strTemp = CurrentReq.SignoffToPurchError
            MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            DisplayStatus("Signoff to Purchasing failed.")
            Return ""
        Else
            If MsgBox("Do you want to sign-off the requisition to purchasing?", MsgBoxStyle.YesNo, "Requisition Entry") = MsgBoxResult.Yes Then
                If CurrentReq.SignOffToPurchasingCall(bookeep) = False Then
                    strTemp = CurrentReq.SignoffToPurchError
                    MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
                    Me.Enabled = True
                    DisplayStatus("Signoff to Purchasing failed.")
                    Return ""
                Else
                    GetRequisition()
                    DisplayStatus("Signoff to Purchasing Successful.")
                End If
            Else
                Me.Enabled = True
                DisplayStatus("Signoff to Purchasing cancelled.")
            End If
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Same gate, confirm, act and reload sequence, using TransferBackToRemoteCall and
    ''' TransferBackError.
    ''' </summary>
    Private Function TransferBackToRemote() As String
        Const booclear = True
        Const bookeep = False
        Dim strTemp As String
        Me.Enabled = False
        If CurrentReq.TransferBackToRemoteCall(booclear) = False Then
            strTemp = CurrentReq.TransferBackError
            MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            DisplayStatus("Transfer Back To Remote failed.")
            Return ""
        Else
            If MsgBox("Do you want to transfer the requistion back to remote?", MsgBoxStyle.YesNo, "Requisition Entry") = MsgBoxResult.Yes Then
                If CurrentReq.TransferBackToRemoteCall(bookeep) = False Then
                    strTemp = CurrentReq.TransferBackError
                    MsgBox(strTemp, MsgBoxStyle.OkOnly, "Requisition Entry")
                    Me.Enabled = True
                    DisplayStatus("Transfer Back To Remote failed.")
                    Return ""
                Else
                    GetRequisition()
                    DisplayStatus("Transfer Back To Remote Successful.")
                End If
            Else
                Me.Enabled = True
                DisplayStatus("Transfer Back To Remote cancelled.")
            End If
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Shows the delete dialog for the current requisition. booRequisitionDeleted is set to False
    ''' before the dialog opens. Dialog exceptions are swallowed, the dialog is disposed either way,
    ''' and the function always returns "".
    ''' </summary>
    Private Function DeleteRequisition() As String
        _frmRQDelete = New frmRQDelete(CurrentReq)
        booRequisitionDeleted = False
        Try
            _frmRQDelete.ShowDialog(Me)
        Catch
        Finally
            _frmRQDelete.Dispose()
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Shows the hold/unapprove dialog for the current requisition modally and disposes it even if
    ''' ShowDialog throws. The function always returns "".
    ''' </summary>
    Private Function HoldUnapprovePO() As String
        _frmRQHoldUnapprove = New frmRQHoldUnapprove(CurrentReq)
        Try
            _frmRQHoldUnapprove.ShowDialog(Me)
        Catch
        Finally
            _frmRQHoldUnapprove.Dispose()
        End Try

        Return ""
    End Function
End Class
