' Handles editing one line item: its quantity, cost, discount, tax, print and split settings, a
' multi-line description, and the account distribution grid (grdMain). Field changes set _IsDirty.
' Moving to another item in grdItems, or saving, first runs CommitData, which checks the fields
' and copies them into CurrentCO at ItemPointer. Navigation happens only if that commit succeeds.
' SaveData adds the server update and closes the form only when it succeeds. Description edits are
' split into lines in _strHoldArray and checked against the _BlankLines limit.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORCommonDialogs
Imports QSSNETPOReqLookup.modLookup
Imports System.Drawing.Printing
Imports TELTANORSystem.ControlRoutines
Imports QSSNETPOReqLookup
Imports TELTANORSystem.DataControls
Imports TELTANORSystem.ErrorRoutines


Partial Public Class frmChangeDescription
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Public Properties"
#End Region

#Region "Methods"
    ''' <summary>
    ''' Validated fires after focus leaves the box, so the total is rebuilt from the value just
    ''' committed rather than from keystrokes still in progress.
    ''' </summary>
    Private Sub txtQuantity_Validated(sender As Object, e As EventArgs) Handles txtQuantity.Validated
        ComputeTotalCost()
    End Sub

    Private Sub txtUnitCost_Validated(sender As Object, e As EventArgs) Handles txtUnitCost.Validated
        ComputeTotalCost()
    End Sub

    ''' <summary>
    ''' A non-blank stock number is left-filled with zeros to six characters; for example "123"
    ''' becomes "000123". PadLeft never shortens longer values, and blank input stays untouched.
    ''' </summary>
    Private Sub txtStockNum_Validating(sender As Object, e As CancelEventArgs) Handles txtStockNum.Validating
        If txtStockNum.Text.Trim <> "" Then
            txtStockNum.Text = txtStockNum.Text.PadLeft(6, "0"c)
        End If
    End Sub

    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click, mnuSave.Click
        ' The wait cursor also serves as a guard against starting a second save while one is
        ' running. Exceptions are reported to the user, and Finally always restores the cursor.
        If Cursor = Cursors.WaitCursor Then Return
        Try
            Cursor = Cursors.WaitCursor
            ' A SaveData failure that returns False shows no message box here; only thrown
            ' exceptions reach the message box below.
            SaveData()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Change Description",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Any change marks the item dirty. "D" and "N" clear the line's fields. "S" fills in a
    ''' shipping/handling line: quantity 1, no unit or stock number, the tax, FA and discount flags
    ''' set to "N", and zero discounts.
    ''' </summary>
    Private Sub cboPrint_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrint.SelectedIndexChanged
        _IsDirty = True
        Dim strSelection As String = ""
        ' SelectedValue can be Nothing while the combo is being bound; the exception is swallowed,
        ' strSelection stays "", and no branch below applies.
        Try
            strSelection = cboPrint.SelectedValue.ToString
        Catch ex As Exception

        End Try
        If strSelection = "D" Or strSelection = "N" Then
            ClearFieldsForDisplayLine()
        End If

        If strSelection = "S" Then
            txtQuantity.ClipText = "1"
            txtUnit.Text = ""
            txtDesc.Text = "Shipping/Handling"
            txtStockNum.Text = ""
            cboTax.SelectedValue = "N"
            cboFA.SelectedValue = "N"
            cboDiscountFlag.SelectedValue = "N"
            txtDiscountAmount.ClipText = "0.0"
            txtDiscountPercent.ClipText = "0.0"
        End If
        EnableDisableFields()
    End Sub

    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbExit.Click, mnuExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' The dialog is disposed in Finally even if ShowDialog throws. strGridOutput is read after the
    ''' dialog closes: "Accounts" outputs grdMain, "Items" outputs grdItems, and any other value
    ''' outputs nothing.
    ''' </summary>
    Private Sub mnuGridOutput_Click(sender As Object, e As EventArgs) Handles tsbGridOutput.Click, mnuGridOutput.Click
        _frmSelectGrid = New frmSelectGrid
        Try
            _frmSelectGrid.ShowDialog(Me)
        Catch ex As Exception

        Finally
            _frmSelectGrid.Dispose()
        End Try

        If strGridOutput = "Accounts" Then
            grdMain.OutputGrid()
        End If
        If strGridOutput = "Items" Then
            grdItems.OutputGrid()
        End If
    End Sub

    Private Sub tsbPrintScreen_Click(sender As Object, e As EventArgs) Handles tsbPrintScreen.Click, mnuPrint.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    ''' <summary>
    ''' "SD" shows the ItemAmount column and "SP" shows ItemPercent. Each is editable only for its
    ''' own split type and only when the form is not read-only. Any other value hides both item
    ''' columns, shows Amount and Percent, and locks the item columns. If SelectedValue is Nothing,
    ''' the column changes are skipped, but EnableDisableFields still runs.
    ''' </summary>
    Private Sub cboSplit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSplit.SelectedIndexChanged
        _IsDirty = True
        Try
            cboSplit.SelectedValue.ToString()
            Dim strSelection As String = cboSplit.SelectedValue.ToString()

            If strSelection = "SD" Then
                grdMain.Columns("ItemAmount").Visible = True
                grdMain.Columns("ItemPercent").Visible = False
                If Me.Mode = DATA_FORM_MODE.READ_ONLY_MODE Then
                    grdMain.Columns("ItemAmount").ReadOnly = True
                    grdMain.Columns("ItemPercent").ReadOnly = True
                Else
                    grdMain.Columns("ItemAmount").ReadOnly = False
                    grdMain.Columns("ItemPercent").ReadOnly = True
                End If
                grdMain.Columns("Amount").Visible = True
                grdMain.Columns("Percent").Visible = False
            ElseIf strSelection = "SP" Then
                grdMain.Columns("ItemAmount").Visible = False
                grdMain.Columns("ItemPercent").Visible = True
                If Me.Mode = DATA_FORM_MODE.READ_ONLY_MODE Then
                    grdMain.Columns("ItemAmount").ReadOnly = True
                    grdMain.Columns("ItemPercent").ReadOnly = True
                Else
                    grdMain.Columns("ItemAmount").ReadOnly = True
                    grdMain.Columns("ItemPercent").ReadOnly = False
                End If
                grdMain.Columns("Amount").Visible = True
                grdMain.Columns("Percent").Visible = False
            Else
                grdMain.Columns("ItemAmount").Visible = False
                grdMain.Columns("ItemPercent").Visible = False
                grdMain.Columns("Amount").Visible = True
                grdMain.Columns("Percent").Visible = True

                grdMain.Columns("ItemAmount").ReadOnly = True
                grdMain.Columns("ItemPercent").ReadOnly = True
            End If
        Catch ex As Exception

        End Try
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Labels the last row by its 1-based position in column 0; for example, with RowCount 3, row
    ''' index 2 gets "3.".
    ''' </summary>
    Private Sub grdMain_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles grdMain.RowsAdded
        Try
            Dim i As Integer = grdMain.RowCount
            grdMain.SetCellValue(0, i - 1, i & ".")
            EnableDisableFields()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' KeyPress fires before the text changes, so this keeps the last accepted description for
    ''' TextChanged to restore when the line limit is exceeded.
    ''' </summary>
    Private Sub txtDesc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDesc.KeyPress
        _HoldtxtNote = txtDesc.Text
    End Sub


    ''' <summary>
    ''' The server data type chooses which loader splits the description into _strHoldArray. Lines
    ''' remaining are _BlankLines minus the element count. For example, with _BlankLines 10 and
    ''' UBound 7 (8 lines), the label reads "2 lines remaining.", and exactly one left uses the
    ''' singular.
    ''' </summary>
    Private Sub txtDesc_TextChanged(sender As Object, e As EventArgs) Handles txtDesc.TextChanged
        _IsDirty = True
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
            LoadCommentsIntoArrayMPE()
        Else
            LoadCommentsIntoArrayQDBI()
        End If
        If _BlankLines - (UBound(_strHoldArray) + 1) = 1 Then
            lblLinesRemaining.Text = _BlankLines - (UBound(_strHoldArray) + 1) & " line remaining."
        Else
            lblLinesRemaining.Text = _BlankLines - (UBound(_strHoldArray) + 1) & " lines remaining."
        End If
        ' The limit is not enforced while _InitialLoad is set. Restoring _HoldtxtNote raises
        ' TextChanged again, which rebuilds _strHoldArray from the restored text.
        If _InitialLoad = False Then
            If _BlankLines - (UBound(_strHoldArray) + 1) < 0 Then
                txtDesc.Text = _HoldtxtNote
                MessageBox.Show("You have exceeded the maximum available lines.", "Change Description",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                _IsDirty = True
            End If
        End If
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' The four navigation handlers share one rule: unsaved edits are committed first, and if
    ''' CommitData rejects them, the form stays on the current item.
    ''' </summary>
    Private Sub mnuFirst_Click(sender As Object, e As EventArgs) Handles tsbFirst.Click, mnuFirst.Click
        If _IsDirty Then
            If CommitData() Then
                GoToFirstItem()
            End If
        Else
            GoToFirstItem()
        End If
    End Sub

    Private Sub mnuPrevious_Click(sender As Object, e As EventArgs) Handles tsbPrevious.Click, mnuPrevious.Click
        If _IsDirty Then
            If CommitData() Then
                GoToPreviousItem()
            End If
        Else
            GoToPreviousItem()
        End If
    End Sub

    Private Sub mnuNext_Click(sender As Object, e As EventArgs) Handles tsbNext.Click, mnuNext.Click
        If _IsDirty Then
            If CommitData() Then
                GoToNextItem()
            End If
        Else
            GoToNextItem()
        End If
    End Sub

    Private Sub mnuLast_Click(sender As Object, e As EventArgs) Handles tsbLast.Click, mnuLast.Click
        If _IsDirty Then
            If CommitData() Then
                GoToLastItem()
            End If
        Else
            GoToLastItem()
        End If
    End Sub

    ''' <summary>
    ''' This handles CellDoubleClick despite its name. Header clicks (RowIndex -1) are ignored, and
    ''' jumping to another item is blocked in add mode.
    ''' </summary>
    Private Sub grdItems_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdItems.CellDoubleClick
        If e.RowIndex = -1 Then Return
        If Mode = DATA_FORM_MODE.ADD_MODE Then Return

        If _IsDirty Then
            If CommitData() Then
                GoToSelectedItem()
            End If
        Else
            GoToSelectedItem()
        End If
    End Sub

    Private Sub frmChangeDescription_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Mode = DATA_FORM_MODE.ADD_MODE Then Return
        ' Only keys pressed with Ctrl and no other modifier continue, and Ctrl+Enter is excluded.
        If e.Modifiers <> Keys.Control OrElse e.KeyCode = Keys.Enter Then Exit Sub

        Try
            ' The jump happens only when the items grid has focus; any failure reading
            ' ActiveControl simply ends the handler.
            If ActiveControl IsNot grdItems Then Exit Sub
        Catch
            Exit Sub
        End Try


        If _IsDirty Then
            If CommitData() Then
                GoToSelectedItem()
            End If
        Else
            GoToSelectedItem()
        End If
    End Sub

    ''' <summary>
    ''' Replaces message IDs marked with SpecialTextCharacter in the description with the matching
    ''' Text from _dtMessages, and always returns "". Element 0 of the split is the text before the
    ''' first marker and is kept as is. For example, with "#" as the marker, "See #A1 now" splits
    ''' into "See " and "A1 now". If A1 maps to "item", the result is "See item now".
    ''' </summary>
    Private Function ProcessMessage() As String
        Dim strDesc As String
        Dim strText As String
        Dim i As Integer
        Dim strID As String
        Dim strTestID As String
        Dim strNewText As String
        Dim booFound As Boolean
        Dim x As Integer
        Dim x1 As Integer
        Dim x2 As Integer
        Dim x3 As Integer

        If Trim(_USERSEC_PXENCM.SpecialTextCharacter) <> "" Then
            If Trim(txtDesc.Text) <> "" Then
                strDesc = txtDesc.Text
                strText = ""
                Dim strA() As String = strDesc.Split(CChar(_USERSEC_PXENCM.SpecialTextCharacter))
                i = 0
                ' The padding space gives an ID at the very end of the text a terminator to stop
                ' at; the loop after the main loop removes this one character again.
                strA(UBound(strA)) = strA(UBound(strA)) & " " 'pad the last element with a space
                For i = 0 To UBound(strA)
                    If i <> 0 Then
                        strID = ""
                        strNewText = ""
                        Try
                            x1 = InStr(strA(i), Chr(13))
                            x2 = InStr(strA(i), Chr(10))
                            x3 = InStr(strA(i), Chr(32))
                            ' With no space, CR or LF in the element, x stays at Len + 1, so the
                            ' whole element is taken as the ID.
                            x = Len(strA(i)) + 1
                            If x3 <> 0 Then
                                x = x3
                            End If
                            If x1 < x And x1 <> 0 Then
                                x = x1
                            End If
                            If x2 < x And x2 <> 0 Then
                                x = x2
                            End If
                            strID = Mid$(strA(i), 1, x - 1)
                        Catch ex As Exception

                        End Try

                        booFound = False
                        If strID.Trim <> "" Then
                            ' Single quotes are doubled so an ID containing a quote cannot break
                            ' the DataView filter expression.
                            strTestID = "MsgID = '" & strID.Replace("'", "''") & "'"
                            Dim dv As New DataView(_dtMessages, strTestID, "MsgID", DataViewRowState.CurrentRows)
                            If dv.Count <> 0 Then
                                booFound = True
                                ' If several rows match, the last one's text wins.
                                For Each drv As DataRowView In dv
                                    strNewText = drv.Item("Text").ToString
                                Next
                            End If

                        End If
                        If booFound = True Then
                            strA(i) = Mid(strA(i), Len(strID) + 1)
                            strA(i) = strNewText & strA(i)
                        Else
                            ' An unknown or empty ID gets its marker character back, so the
                            ' original text is rebuilt unchanged.
                            strA(i) = _USERSEC_PXENCM.SpecialTextCharacter & strA(i)
                        End If
                    End If
                Next
                Try
                    x = Len(strA(UBound(strA)))
                    x = x - 1
                    strA(UBound(strA)) = Mid$(strA(UBound(strA)), 1, x)
                Catch ex As Exception

                End Try

                strDesc = String.Join("", strA)
                txtDesc.Text = strDesc
            End If
        End If

        Return ""

    End Function

    ''' <summary>
    ''' "G" applies the percentage in CurrentCO.Discount, "P" applies txtDiscountPercent, "D"
    ''' subtracts txtDiscountAmount, and anything else gives quantity times unit cost. For example,
    ''' with "P", quantity 2, unit cost 10 and 5 percent, the total is 20 − 1 = 19 and the discount
    ''' amount is 1. Any blank or non-numeric field, or a null flag, sets the total to "0".
    ''' </summary>
    Private Sub ComputeTotalCost()
        Try
            If cboDiscountFlag.SelectedValue.ToString().Trim() = "G" Then
                txtTotalCost.ClipText = CStr((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) * (CurrentCO.Discount / 100))
                txtDiscountAmount.ClipText = CStr(CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) - CDbl(txtTotalCost.Text))
            ElseIf cboDiscountFlag.SelectedValue.ToString().Trim() = "P" Then
                txtTotalCost.ClipText = CStr((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) * (CDbl(txtDiscountPercent.Text) / 100))
                txtDiscountAmount.ClipText = CStr(CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) - CDbl(txtTotalCost.Text))
            ElseIf cboDiscountFlag.SelectedValue.ToString().Trim() = "D" Then
                txtTotalCost.ClipText = CStr((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - CDbl(txtDiscountAmount.Text))
            Else
                txtTotalCost.ClipText = CStr(CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text))
            End If
        Catch ex As Exception
            txtTotalCost.ClipText = "0"
        End Try
    End Sub

    ''' <summary>
    ''' A preset value not found in cboTax is swallowed, leaving the combo as it was.
    ''' </summary>
    Private Sub LoadDefaultValues()
        If Mode = DATA_FORM_MODE.ADD_MODE AndAlso _USERSEC_PXENCM.PresetApprovalFlag.Trim() <> "" Then
            Try
                cboTax.SelectedValue = _USERSEC_PXENCM.PresetApprovalFlag
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns False, with nothing copied into CurrentCO, when VerifyData fails. Otherwise it
    ''' stores every field for the item at ItemPointer. It then passes the grid's distribution to
    ''' CurrentCO according to the split: amounts, percentages, or the whole total on one numbered
    ''' line. Rows whose cell will not convert count as 0. With zero grid rows, the arrays stay
    ''' Nothing.
    ''' </summary>
    Private Function CommitData() As Boolean
        Dim intItemCount As Integer
        Dim dblTotalAmount As Double
        Dim dblTax As Double
        Dim dblPercentOfTotal As Decimal
        Dim dblAmount As Decimal
        Dim dblComputedAmount As Double
        Dim dblNetAmount As Double
        If VerifyData() = False Then
            Return False
        End If

        CurrentCO.ItemDiscountFlag(ItemPointer) = cboDiscountFlag.SelectedValue.ToString()
        CurrentCO.ItemDiscountPercent(ItemPointer) = txtDiscountPercent.Text
        CurrentCO.ItemDiscountAmount(ItemPointer) = txtDiscountAmount.Text
        CurrentCO.ItemPrint(ItemPointer) = cboPrint.SelectedValue.ToString()
        CurrentCO.ItemSplit(ItemPointer) = cboSplit.SelectedValue.ToString()
        CurrentCO.ItemQuantity(ItemPointer) = txtQuantity.Text
        CurrentCO.ItemUnit(ItemPointer) = txtUnit.Text
        CurrentCO.ItemUnitCost(ItemPointer) = txtUnitCost.Text
        CurrentCO.ItemTax(ItemPointer) = cboTax.SelectedValue.ToString()
        CurrentCO.ItemStockNumber(ItemPointer) = txtStockNum.Text
        CurrentCO.ItemAsset(ItemPointer) = cboFA.SelectedValue.ToString()
        CurrentCO.UpdateItemDescritpion(ItemPointer, _strHoldArray)

        If cboSplit.SelectedValue.ToString() = "SD" Then
            ' Each grid amount is treated as including its share of the item's tax, and that share
            ' is split off. For example, with total 100, rate 8 and tax "Y": tax is 8 and the
            ' grand total is 108. A row of 54 is 50.0000 percent, so its tax is 4.00 and its net
            ' is 50.00. Percentages round to 4 places and money to 2, away from zero.
            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems = True Then
                intItemCount = 0
                Dim dblSDAmounts() As Double = Nothing
                Dim dblBaseTaxAmounts() As Double = Nothing
                dblTotalAmount = CDbl(txtTotalCost.Text)
                dblTax = 0
                If cboTax.SelectedValue.ToString() = "Y" Then
                    dblTax = dblTax + Math.Round(dblTotalAmount * (CDbl(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)  'update base tax split amount
                End If
                Dim decTotalAmount As Decimal = Math.Round(CDec(dblTotalAmount + dblTax), 2, MidpointRounding.AwayFromZero)
                For intItemCount = 0 To grdMain.RowCount() - 1
                    ReDim Preserve dblSDAmounts(0 To intItemCount)
                    ReDim Preserve dblBaseTaxAmounts(0 To intItemCount)
                    Try
                        dblSDAmounts(intItemCount) = CDbl(grdMain.GetCellValue(2, intItemCount))
                    Catch ex As Exception
                        dblSDAmounts(intItemCount) = 0
                    End Try
                    dblPercentOfTotal = 0
                    dblAmount = CDec(dblSDAmounts(intItemCount))
                    If dblAmount <> 0 AndAlso decTotalAmount <> 0 Then
                        dblPercentOfTotal = Math.Round((dblAmount / decTotalAmount) * 100, 4, MidpointRounding.AwayFromZero)
                    End If
                    dblComputedAmount = 0
                    dblComputedAmount = Math.Round(CDbl(dblPercentOfTotal / 100) * dblTax, 2, MidpointRounding.AwayFromZero)
                    dblNetAmount = Math.Round(CDbl(dblAmount) - dblComputedAmount, 2, MidpointRounding.AwayFromZero)
                    dblSDAmounts(intItemCount) = dblNetAmount
                    dblBaseTaxAmounts(intItemCount) = dblComputedAmount
                Next
                CurrentCO.ItemMoveSDAmounts(ItemPointer, dblSDAmounts, dblBaseTaxAmounts)
            Else
                intItemCount = 0
                Dim dblSDAmounts() As Double = Nothing
                For intItemCount = 0 To grdMain.RowCount() - 1
                    ReDim Preserve dblSDAmounts(0 To intItemCount)
                    Try
                        dblSDAmounts(intItemCount) = CDbl(grdMain.GetCellValue(2, intItemCount))
                    Catch ex As Exception
                        dblSDAmounts(intItemCount) = 0
                    End Try
                Next
                CurrentCO.ItemMoveSDAmounts(ItemPointer, dblSDAmounts, Nothing)
            End If
        End If

        If cboSplit.SelectedValue.ToString() = "SP" Then
            intItemCount = 0
            Dim dblSPAmounts() As Double = Nothing
            For intItemCount = 0 To grdMain.RowCount() - 1
                ReDim Preserve dblSPAmounts(0 To intItemCount)
                Try
                    ' In the SP case, column 3 of each row holds a percentage rather than an
                    ' amount.
                    dblSPAmounts(intItemCount) = CDbl(grdMain.GetCellValue(3, intItemCount))
                Catch ex As Exception
                    dblSPAmounts(intItemCount) = 0
                End Try
            Next
            CurrentCO.ItemMoveSPAmounts(ItemPointer, dblSPAmounts)
        End If

        Dim intS As Integer = 0
        Try
            ' "SD" and "SP" fail CInt and leave intS at 0. A numeric value N puts the whole total
            ' on row N−1 and 0 on every other row.
            intS = CInt(cboSplit.SelectedValue)
        Catch ex As Exception

        End Try

        If intS <> 0 Then
            intItemCount = 0
            Dim dblSPAmounts() As Double = Nothing
            For intItemCount = 0 To grdMain.RowCount() - 1
                ReDim Preserve dblSPAmounts(0 To intItemCount)
                If intItemCount = intS - 1 Then
                    dblSPAmounts(intItemCount) = CDbl(txtTotalCost.Text)
                Else
                    dblSPAmounts(intItemCount) = 0
                End If
            Next
            CurrentCO.ItemMoveSDAmounts(ItemPointer, dblSPAmounts, Nothing)
        End If


        ' This flag is set only when the commit succeeds.
        booUpdateOnReturn = True
        Return True
    End Function

    ''' <summary>
    ''' The form closes and the item is marked clean only when the commit, ItemsReadyForUpdate,
    ''' ChangeItemSentToServer and ChangeDescDataUpdated all succeed. If ItemsReadyForUpdate fails,
    ''' it returns without a status message. The other failures show "Update failed." and leave the
    ''' form open.
    ''' </summary>
    Private Function SaveData() As Boolean

        If CommitData() = False Then
            Return False
        End If

        With CurrentCO
            If .ItemsReadyForUpdate() = False Then
                Return False
            End If

            If .ChangeItemSentToServer Then
                If .ChangeDescDataUpdated Then
                    DisplayStatus("Update successful.")
                    _IsDirty = False
                    Close()
                    Return True
                End If
            End If
            DisplayStatus("Update failed.")
            Return False
        End With
    End Function

#End Region

End Class
