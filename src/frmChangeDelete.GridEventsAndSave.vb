' Handles the grid, text and navigation events of the item change/delete form and writes the
' edited item back into CurrentCO. The split choice decides which distribution columns of grdMain
' are shown and editable. Description edits are counted against a line limit and rolled back when
' they exceed it. Each navigation action first commits the current item if _IsDirty is set, so
' CommitData must succeed before the item moves. SaveData gathers the lines flagged in
' DeleteFlags, asks the user to confirm, then runs the delete checks on CurrentCO in order.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.UIFunctions
Imports TELTANORSystem.Validations
Imports System.Math

Partial Public Class frmChangeDelete
    Inherits System.Windows.Forms.Form

    'Private variables

    Private Sub cboSplit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSplit.SelectedIndexChanged
        ' Set before the Try so the form stays dirty even if the column setup below throws.
        _IsDirty = True
        Try
            Dim strTest As String = cboSplit.SelectedValue.ToString()

            ' "SD" shows the ItemAmount column and "SP" shows ItemPercent, each editable unless in
            ' delete mode. Any other value hides both and shows Amount and Percent read-only. An
            ' exception, such as a Nothing SelectedValue, is swallowed and leaves the columns as
            ' they were.
            If cboSplit.SelectedValue.ToString() = "SD" Then
                grdMain.Columns("ItemAmount").Visible = True
                grdMain.Columns("ItemPercent").Visible = False
                If Mode = DATA_FORM_MODE.DELETE_MODE Then
                    grdMain.Columns("ItemAmount").ReadOnly = True
                    grdMain.Columns("ItemPercent").ReadOnly = True
                Else
                    grdMain.Columns("ItemAmount").ReadOnly = False
                    grdMain.Columns("ItemPercent").ReadOnly = True
                End If
                grdMain.Columns("Amount").Visible = True
                grdMain.Columns("Percent").Visible = False

            ElseIf cboSplit.SelectedValue.ToString() = "SP" Then
                grdMain.Columns("ItemAmount").Visible = False
                grdMain.Columns("ItemPercent").Visible = True
                If Mode = DATA_FORM_MODE.DELETE_MODE Then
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
        ' Runs whether or not the column setup succeeded.
        EnableDisableFields()
    End Sub

    Private Sub grdMain_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grdMain.RowsAdded
        Try
            Dim RowCount As Integer
            RowCount = grdMain.RowCount
            ' Labels the newest last row with its 1-based number in column 0, so adding a third
            ' row writes "3." into row index 2.
            grdMain.SetCellValue(0, RowCount - 1, RowCount & ".")
            EnableDisableFields()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        ' KeyPress fires before the keystroke reaches the text, so this keeps the text as it was
        ' before the edit, which TextChanged restores when the line limit is exceeded.
        _HoldtxtNote = txtDesc.Text
    End Sub

    Private Sub txtDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesc.TextChanged
        _IsDirty = True
        ' The server data type picks the loader that rebuilds _strHoldArray from the description
        ' text.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
            LoadCommentsIntoArrayMPE()
        Else
            LoadCommentsIntoArrayQDBI()
        End If
        ' Remaining lines are _BlankLines minus the entries in _strHoldArray (UBound + 1). With 10
        ' blank lines and 9 entries the label reads "1 line remaining." With 8 entries it reads "2
        ' lines remaining." The count can go negative.
        If (_BlankLines - (UBound(_strHoldArray) + 1)) = 1 Then
            lblLinesRemaining.Text = (_BlankLines - (UBound(_strHoldArray) + 1)) & " line remaining."
        Else
            lblLinesRemaining.Text = (_BlankLines - (UBound(_strHoldArray) + 1)) & " lines remaining."
        End If
        ' The limit is not enforced while the form is first loading.
        If Not _InitialLoad Then
            If (_BlankLines - (UBound(_strHoldArray) + 1)) < 0 Then
                ' Restoring the text raises TextChanged again, which rebuilds the array and label
                ' from the earlier text.
                txtDesc.Text = _HoldtxtNote
                MessageBox.Show("You have exceeded the maximum available lines.", "Delete Item", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                _IsDirty = True
            End If
        End If

        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' OrElse skips CommitData when nothing changed. When there are changes, a failed VerifyData
    ''' returns False and the move does not happen. The other three navigation handlers follow the
    ''' same pattern.
    ''' </summary>
    Private Sub mnuFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFirst.Click, tsbFirst.Click
        If _IsDirty = False OrElse CommitData() = True Then
            GoToFirstItem()
        End If
    End Sub

    Private Sub mnuPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrevious.Click, tsbPrevious.Click
        If _IsDirty = False OrElse CommitData() = True Then
            GoToPreviousItem()
        End If
    End Sub

    Private Sub mnuNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNext.Click, tsbNext.Click
        If _IsDirty = False OrElse CommitData() = True Then
            GoToNextItem()
        End If
    End Sub

    Private Sub mnuLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLast.Click, mnuLast.Click
        If _IsDirty = False OrElse CommitData() = True Then
            GoToLastItem()
        End If
    End Sub

    ''' <summary>
    ''' Wired to CellDoubleClick. A double-click on the header row (index -1) and any double-click
    ''' in read-only mode are ignored.
    ''' </summary>
    Private Sub grdItems_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdItems.CellDoubleClick
        If e.RowIndex <> -1 Then
            If Mode <> DATA_FORM_MODE.READ_ONLY_MODE Then
                If _IsDirty = False OrElse CommitData() = True Then
                    GoToSelectedItem()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Ctrl with any key except Enter jumps to the selected item, but only while the item grid has
    ''' focus and the form is not read-only.
    ''' </summary>
    Private Sub frmChangeDelete_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not Mode = DATA_FORM_MODE.READ_ONLY_MODE Then
            If (e.Modifiers = Keys.Control) AndAlso Not e.KeyCode = Keys.Enter Then
                Try
                    If Not Me.ActiveControl Is grdItems Then Exit Sub
                Catch ex As Exception
                    Exit Sub
                End Try
                If _IsDirty = False OrElse CommitData() = True Then
                    GoToSelectedItem()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Discount flag "G" applies the order-level CurrentCO.Discount percent, "P" the item's own
    ''' percent, and "D" subtracts a fixed amount. Any other flag means no discount. For example, a
    ''' quantity of 4 at 25 with "G" and a discount of 10 gives 100 - 10 = 90, and a discount amount
    ''' of 10.
    ''' </summary>
    Private Sub ComputeTotalCost()
        Try
            If cboDiscountFlag.SelectedValue.ToString.Trim = "G" Then
                txtTotalCost.ClipText = (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - ((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) * (CDbl(CurrentCO.Discount) / 100))
                ' The discount amount is computed from the total's Text as the control shows it
                ' after the ClipText assignment.
                txtDiscountAmount.ClipText = (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - CDbl(txtTotalCost.Text)
            ElseIf cboDiscountFlag.SelectedValue.ToString.Trim = "P" Then
                txtTotalCost.ClipText = (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - ((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) * (CDbl(txtDiscountPercent.Text) / 100))
                txtDiscountAmount.ClipText = (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - CDbl(txtTotalCost.Text)
            ElseIf cboDiscountFlag.SelectedValue.ToString.Trim = "D" Then
                txtTotalCost.ClipText = (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - CDbl(txtDiscountAmount.Text)
            Else
                txtTotalCost.ClipText = CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)
            End If
        Catch ex As Exception
            ' A blank or non-numeric field makes CDbl throw, and the total falls back to "0" while
            ' the discount amount is left untouched.
            txtTotalCost.ClipText = "0"
        End Try
    End Sub

    ''' <summary>
    ''' Presets the tax combo from the user's approval flag only in read-only mode when the flag is
    ''' not blank. A failed assignment is ignored.
    ''' </summary>
    Private Sub LoadDefaultValues()
        If Mode = DATA_FORM_MODE.READ_ONLY_MODE Then
            If _USERSEC_PXENCM.PresetApprovalFlag.Trim <> "" Then
                Try
                    cboTax.SelectedValue = _USERSEC_PXENCM.PresetApprovalFlag
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False without changing CurrentCO when VerifyData rejects the fields. Otherwise it
    ''' copies every control into the item at ItemPointer.
    ''' </summary>
    Private Function CommitData() As Boolean
        If VerifyData() = False Then Return False

        CurrentCO.ItemDiscountFlag(ItemPointer) = cboDiscountFlag.SelectedValue.ToString
        CurrentCO.ItemDiscountPercent(ItemPointer) = txtDiscountPercent.Text
        CurrentCO.ItemDiscountAmount(ItemPointer) = txtDiscountAmount.Text
        CurrentCO.ItemPrint(ItemPointer) = cboPrint.SelectedValue.ToString
        CurrentCO.ItemSplit(ItemPointer) = cboSplit.SelectedValue.ToString
        CurrentCO.ItemQuantity(ItemPointer) = txtQuantity.Text
        CurrentCO.ItemUnit(ItemPointer) = txtUnit.Text
        CurrentCO.ItemUnitCost(ItemPointer) = txtUnitCost.Text
        CurrentCO.ItemTax(ItemPointer) = cboTax.SelectedValue.ToString()
        CurrentCO.ItemStockNumber(ItemPointer) = txtStockNum.Text
        CurrentCO.ItemAsset(ItemPointer) = cboFA.SelectedValue.ToString
        ' Uses _strHoldArray as last rebuilt by txtDesc_TextChanged.
        CurrentCO.UpdateItemDescritpion(ItemPointer, _strHoldArray)
        ' For SD with base-tax display, each row amount from grid column 2 is split into base and
        ' tax. The tax is computed on the whole item total, and each row takes a share of it in
        ' proportion to its part of total plus tax.
        If cboSplit.SelectedValue.ToString() = "SD" Then
            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                Dim intCtr As Integer = 0
                Dim dblItemAmount() As Double = Nothing
                Dim dblTaxAmount() As Double = Nothing
                Dim decItemAmount As Double = 0
                Dim decItemTax As Double = 0
                Dim decTotalDivBase As Decimal
                Dim decItemMulti As Decimal
                Dim dblTempExtract As Double
                Dim dblTempAmount As Double
                decItemAmount = CDbl(txtTotalCost.Text)
                If cboTax.SelectedValue.ToString() = "Y" Then
                    ' Tax is added only for taxable items. Example: a total of 100 at rate 8 gives
                    ' a tax of 8.00 and a divisor base of 108.00.
                    decItemTax = decItemTax + Math.Round(decItemAmount * (CDbl(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                End If
                decTotalDivBase = Math.Round(CDec(decItemAmount + decItemTax), 2, MidpointRounding.AwayFromZero)
                For intCtr = 0 To grdMain.RowCount - 1
                    ReDim Preserve dblItemAmount(intCtr)
                    ReDim Preserve dblTaxAmount(intCtr)
                    Try
                        dblItemAmount(intCtr) = grdMain.GetCellValue(2, intCtr)
                    Catch ex As Exception
                        dblItemAmount(intCtr) = 0
                    End Try
                    decItemMulti = New Decimal
                    If CDec(dblItemAmount(intCtr)) <> 0 AndAlso decTotalDivBase <> 0 Then
                        ' The row's share is a percentage of the base, rounded to 4 places. A row
                        ' of 54 gives 50.0000. A zero row or zero base leaves the share at 0.
                        decItemMulti = Math.Round(CDec(dblItemAmount(intCtr)) / decTotalDivBase * 100, 4, MidpointRounding.AwayFromZero)
                    End If
                    dblTempExtract = 0
                    ' Continuing the example, the tax part is 50% of 8 = 4.00 and the base part is
                    ' 54 - 4 = 50.00. A non-numeric cell reads as 0 and gets no tax.
                    dblTempExtract = Math.Round((CDec(decItemMulti / 100) * decItemTax), 2, MidpointRounding.AwayFromZero)
                    dblTempAmount = Math.Round(CDec(dblItemAmount(intCtr)) - dblTempExtract, 2, MidpointRounding.AwayFromZero)
                    dblItemAmount(intCtr) = dblTempAmount
                    dblTaxAmount(intCtr) = dblTempExtract


                Next

                ' If grdMain has no rows, both arrays are still Nothing here.
                CurrentCO.ItemMoveSDAmounts(ItemPointer, dblItemAmount, dblTaxAmount)
            Else
                ' Without base-tax display, the grid amounts pass through unchanged and no tax
                ' array is sent.
                Dim intctr As Integer = 0
                Dim dblItemAmount() As Double = Nothing

                For intctr = 0 To grdMain.RowCount - 1
                    ReDim Preserve dblItemAmount(intctr)
                    Try
                        dblItemAmount(intctr) = grdMain.GetCellValue(2, intctr)
                    Catch ex As Exception
                        dblItemAmount(intctr) = 0
                    End Try
                Next

                CurrentCO.ItemMoveSDAmounts(ItemPointer, dblItemAmount, Nothing)
            End If
        End If


        ' SP percents are read from grid column 3. Unreadable cells become 0.
        If cboSplit.SelectedValue.ToString() = "SP" Then

            Dim intctr As Integer = 0
            Dim dblItemPercent() As Double = Nothing

            For intctr = 0 To grdMain.RowCount - 1
                ReDim Preserve dblItemPercent(intctr)
                Try
                    dblItemPercent(intctr) = grdMain.GetCellValue(3, intctr)

                Catch ex As Exception
                    dblItemPercent(intctr) = 0
                End Try
            Next

            CurrentCO.ItemMoveSPAmounts(ItemPointer, dblItemPercent)
        End If


        Dim intItemSwitch As Integer = 0

        Try

            ' CInt fails for "SD" or "SP" and leaves 0, so this block only acts for a numeric
            ' split value.
            intItemSwitch = CInt(cboSplit.SelectedValue)
        Catch ex As Exception

        End Try

        ' A numeric split value n puts the whole item total on row n-1 and zero on every other
        ' row, replacing any amounts sent above. For example, "2" with 3 rows gives {0, total, 0}.
        ' An n larger than the row count gives all zeros.
        If intItemSwitch <> 0 Then

            Dim intctr As Integer = 0
            Dim dblItemAmount() As Double = Nothing

            For intctr = 0 To grdMain.RowCount - 1
                ReDim Preserve dblItemAmount(intctr)

                If intctr = intItemSwitch - 1 Then

                    dblItemAmount(intctr) = txtTotalCost.Text

                Else

                    dblItemAmount(intctr) = 0

                End If

            Next

            CurrentCO.ItemMoveSDAmounts(ItemPointer, dblItemAmount, Nothing)
        End If
        ' Marks that the caller should refresh once this form returns.
        booUpdateOnReturn = True
        Return True
    End Function

    ''' <summary>
    ''' Builds the comma list for the prompt and the array of line numbers from every DeleteFlags
    ''' entry marked for deletion. With none marked it returns True without asking.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim blnDeleteFound As Boolean = False
        Dim strMsg As String = ""
        Dim arrDeleteItems() As String = Nothing
        Dim intDeleteCount As Integer = -1
        For intCtr As Integer = 0 To UBound(DeleteFlags)
            If DeleteFlags(intCtr).Delete Then
                blnDeleteFound = True
                If strMsg.Trim = "" Then
                    strMsg = DeleteFlags(intCtr).LineNum
                Else
                    strMsg &= ", " & DeleteFlags(intCtr).LineNum
                End If
                intDeleteCount += 1
                ReDim Preserve arrDeleteItems(intDeleteCount)
                arrDeleteItems(intDeleteCount) = DeleteFlags(intCtr).LineNum
            End If
        Next
        If Not blnDeleteFound Then Return True
        ' Any answer other than Yes cancels with False and leaves CurrentCO untouched.
        If MessageBox.Show("Are you sure you want to delete the following item(s): " & strMsg, "Delete Item", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return False
        With CurrentCO
            ' The send, validation and update steps run in that order. Any one failing stops the
            ' chain, shows "Delete failed." and returns False.
            If .XORecordSentToServer() Then
                If .ValidDeleteItemData(arrDeleteItems) Then
                    If .DeleteItemDataUpdated(arrDeleteItems) Then
                        DisplayStatus("Delete successful.")
                        booUpdateOnReturn = True
                        ' Cleared before closing so the form no longer counts as having unsaved
                        ' changes.
                        _IsDirty = False
                        Me.Close()
                    Else
                        DisplayStatus("Delete failed.")
                        Return False
                    End If
                Else
                    DisplayStatus("Delete failed.")
                    Return False
                End If
            Else
                DisplayStatus("Delete failed.")
                Return False
            End If
        End With
        Return True
    End Function

End Class
