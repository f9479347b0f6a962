' Code-behind for the requisition item form, driving its split grid, the description box, item
' navigation and cost defaults. The split-type choice decides which grid columns show and can be
' edited, and in amount mode it fills each account row from the item total. Every navigation path
' asks about unsaved edits before it moves: Yes saves through CommitData, No discards the current
' item, and Cancel stays on the item. Description edits are counted against a line limit. Stock
' lookups, message codes and discount settings rewrite the description and cost fields, and
' LoadDefaultValues presets tax and fixed-asset choices for a new item without marking it dirty.
Imports TELTANORSystem.COAS.Base
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.COAS.GUI.Controls
Imports System.Math
Imports TELTANORSystem.COAS
Imports TELTANORSystem.StringHelper

Partial Public Class frmRQItem
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Variables"

#End Region

    ''' <summary>
    ''' Rebuilds the split grid columns for the chosen split type. "SD" shows and edits per-item
    ''' amounts, "SP" shows and edits per-item percents, and any other value hides both. In view
    ''' mode neither column can be edited.
    ''' </summary>
    Private Sub cboSplit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSplit.SelectedIndexChanged
        _IsDirty = True
        Try
            ' This throws when SelectedValue is Nothing. Control then jumps past all the column
            ' setup, and only EnableDisableFields runs.
            cboSplit.SelectedValue.ToString()
            If cboSplit.SelectedValue.ToString() = "SD" Then
                grdMain.Columns("ItemAmount").Visible = True
                grdMain.Columns("ItemPercent").Visible = False
                If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ViewMode Then
                    grdMain.Columns("ItemAmount").ReadOnly = True
                    grdMain.Columns("ItemPercent").ReadOnly = True
                Else
                    grdMain.Columns("ItemAmount").ReadOnly = False
                    grdMain.Columns("ItemPercent").ReadOnly = True
                End If
                grdMain.Columns("Amount").Visible = True
                grdMain.Columns("Percent").Visible = False
                ' Only amount mode fills amounts from the total cost. Percent mode leaves the grid
                ' values as they are.
                TryToDefaultAmounts()
            ElseIf cboSplit.SelectedValue.ToString() = "SP" Then
                grdMain.Columns("ItemAmount").Visible = False
                grdMain.Columns("ItemPercent").Visible = True
                If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ViewMode Then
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
    ''' Labels the newest row with its 1-based position in column 0, so the third row reads "3.".
    ''' </summary>
    Private Sub grdMain_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grdMain.RowsAdded

        Try
            Dim iRow As Integer = grdMain.RowCount
            grdMain.SetCellValue(0, iRow - 1, CStr(iRow) & ".")
            EnableDisableFields()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the text from before this keystroke takes effect, so TextChanged can put it back if
    ''' the edit goes over the line limit.
    ''' </summary>
    Private Sub txtDesc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDesc.KeyPress

        _HoldtxtNote = txtDesc.Text

    End Sub

    ''' <summary>
    ''' Recounts the description lines after each change and updates the remaining-lines label.
    ''' </summary>
    Private Sub txtDesc_TextChanged(sender As Object, e As EventArgs) Handles txtDesc.TextChanged
        _IsDirty = True

        ' The server data type picks which loader splits the text into _strHoldArray, and that
        ' array's size is the line count used below.
        If EntryPoint._MySocketProxy.ServerDataType.Trim() = "MPE" Then
            LoadCommentsIntoArrayMPE()
        Else
            LoadCommentsIntoArrayQDBI()
        End If

        ' The lines remaining are _BlankLines minus the number of entries. With _BlankLines = 10
        ' and UBound = 8, that is 9 lines used and 1 left, so the label takes the singular form.
        If _BlankLines - (UBound(_strHoldArray) + 1) = 1 Then
            lblLinesRemaining.Text = CStr(_BlankLines - (UBound(_strHoldArray) + 1)) & " line remaining."
        Else
            lblLinesRemaining.Text = CStr(_BlankLines - (UBound(_strHoldArray) + 1)) & " lines remaining."
        End If

        ' During the initial load the limit is not enforced, so loaded text is never reverted.
        If Not _InitialLoad Then
            If _BlankLines - (UBound(_strHoldArray) + 1) < 0 Then
                ' Putting back the held text raises TextChanged again, which recounts using the
                ' restored text.
                txtDesc.Text = _HoldtxtNote
                MessageBox.Show("You have exceeded the maximum available lines.", "Requisition Entry", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                _IsDirty = True
            End If
        End If

        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' The first/previous/next/last handlers share one pattern. While the wait cursor is showing, a
    ''' second click is ignored. Unsaved edits must then be resolved: Cancel or a failed save keeps
    ''' the current item, and No deletes it from CurrentReq when CurrentReq(ItemPointer) is true.
    ''' The cursor is reset in Finally, even on an early Return.
    ''' </summary>
    Private Sub mnuFirst_Click(sender As Object, e As EventArgs) Handles mnuFirst.Click, tsbFirst.Click

        If Cursor = Cursors.WaitCursor Then Exit Sub

        Try
            Cursor = Cursors.WaitCursor
            If _IsDirty Then
                Select Case MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case DialogResult.Cancel
                        Return
                    Case DialogResult.Yes
                        If Not CommitData(True) Then
                            Return
                        End If
                    Case DialogResult.No
                        If CurrentReq(ItemPointer) Then CurrentReq.DeleteItem(ItemPointer)
                End Select
            End If
            ' Reached only after any unsaved changes have been saved or discarded.
            GoToFirstItem()

        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Same save-or-discard pattern as mnuFirst_Click, then moves back one item.
    ''' </summary>
    Private Sub mnuPrevious_Click(sender As Object, e As EventArgs) Handles mnuPrevious.Click, tsbPrevious.Click

        If Cursor = Cursors.WaitCursor Then Exit Sub

        Try
            Cursor = Cursors.WaitCursor
            If _IsDirty Then
                Select Case MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case DialogResult.Cancel
                        Return
                    Case DialogResult.Yes
                        If Not CommitData(True) Then
                            Return
                        End If
                    Case DialogResult.No
                        If CurrentReq(ItemPointer) Then CurrentReq.DeleteItem(ItemPointer)
                End Select
            End If
            GoToPreviousItem()

        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Same save-or-discard pattern as mnuFirst_Click, then moves forward one item.
    ''' </summary>
    Private Sub mnuNext_Click(sender As Object, e As EventArgs) Handles mnuNext.Click, tsbNext.Click

        If Cursor = Cursors.WaitCursor Then Exit Sub

        Try
            Cursor = Cursors.WaitCursor
            If _IsDirty Then
                Select Case MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case DialogResult.Cancel
                        Return
                    Case DialogResult.Yes
                        If Not CommitData(True) Then
                            Return
                        End If
                    Case DialogResult.No
                        If CurrentReq(ItemPointer) Then CurrentReq.DeleteItem(ItemPointer)
                End Select
            End If
            GoToNextItem()

        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Same save-or-discard pattern as mnuFirst_Click, then moves to the last item.
    ''' </summary>
    Private Sub mnuLast_Click(sender As Object, e As EventArgs) Handles mnuLast.Click, tsbLast.Click

        If Cursor = Cursors.WaitCursor Then Exit Sub

        Try
            Cursor = Cursors.WaitCursor
            If _IsDirty Then
                Select Case MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case DialogResult.Cancel
                        Return
                    Case DialogResult.Yes
                        If Not CommitData(True) Then
                            Return
                        End If
                    Case DialogResult.No
                        If CurrentReq(ItemPointer) Then CurrentReq.DeleteItem(ItemPointer)
                End Select
            End If
            GoToLastItem()

        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Bound to CellDoubleClick despite its name. A double-click on the header row (index -1) is
    ''' ignored. The target row is captured before the save prompt, and it is the row opened
    ''' afterwards.
    ''' </summary>
    Private Sub grdItems_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdItems.CellDoubleClick

        If e.RowIndex = -1 Then Exit Sub
        Dim NextItem As Integer = e.RowIndex
        If _IsDirty Then
            Select Case MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Cancel
                    Exit Sub
                Case DialogResult.Yes
                    If Not CommitData(True) Then
                        Exit Sub
                    End If
                Case DialogResult.No
                    If CurrentReq(ItemPointer) Then CurrentReq.DeleteItem(ItemPointer)
            End Select
        End If

        GoToSelectedItem(NextItem)

    End Sub

    ''' <summary>
    ''' Handles Control plus any key except Enter, but only while grdItems has focus, and jumps to
    ''' the row it reports. Other modifier combinations fail the equality test and do nothing.
    ''' </summary>
    Private Sub frmRQItem_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim NextItem As Integer = grdItems.RowIndex
        If e.Modifiers = Keys.Control AndAlso e.KeyCode <> Keys.Enter Then

            Try
                If Me.ActiveControl IsNot grdItems Then
                    Exit Sub
                End If
            Catch ex As Exception
                Exit Sub
            End Try
            If _IsDirty Then
                Select Case MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case DialogResult.Cancel
                        Exit Sub
                    Case DialogResult.Yes
                        If Not CommitData(True) Then
                            Exit Sub
                        End If
                    Case DialogResult.No
                        If CurrentReq(ItemPointer) Then CurrentReq.DeleteItem(ItemPointer)
                End Select
            End If

            GoToSelectedItem(NextItem)

        End If

    End Sub

    ''' <summary>
    ''' Splits the total cost over the account classes by their percents, writing each share to grid
    ''' column 2 on the row with the same index. Rounding leftovers are pushed onto the last row.
    ''' </summary>
    Private Sub TryToDefaultAmounts()
        Try
            Dim decTotalCost As Decimal = 0
            Dim decTotalEntered As Decimal = 0
            Try
                ' If the total cannot be parsed it stays 0, so every share becomes 0.
                decTotalCost = CDec(txtTotalCost.Text)
            Catch ex As Exception
            End Try
            Try
                For i As Integer = 0 To UBound(CurrentReq.AccountClassInfo)
                    Dim decValue As Decimal = 0
                    Dim dblPercent As Double = CDbl(CurrentReq.AccountClassInfo(i).Percent) * (0.01)
                    ' Each share is rounded to cents, half away from zero. A total of 100.00 split
                    ' three ways at 33.33% gives 33.33 per row.
                    decValue = Math.Round((decTotalCost * CDec(dblPercent)), 2, MidpointRounding.AwayFromZero)
                    grdMain.SetCellValue(2, i, decValue.ToString())
                    decTotalEntered += decValue
                Next

            Catch ex As Exception
            End Try

            ' In that example 99.99 was entered, so the 0.01 difference is added to the last grid
            ' row, making it 33.34. The rows then sum exactly to the total, even if the loop
            ' stopped early.
            If Not decTotalCost = decTotalEntered Then
                Dim decLastValue As Decimal = CDec(grdMain.GetCellValue(2, grdMain.RowCount - 1))
                decLastValue += (decTotalCost - decTotalEntered)
                grdMain.SetCellValue(2, grdMain.RowCount - 1, decLastValue.ToString())
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the description, unit and unit cost from the stores record for the stock number, then
    ''' recomputes the total. It returns "" on every path.
    ''' </summary>
    Private Function GetStoresInformation() As String
        ' A blank stock number or "000000" skips the lookup.
        If txtStockNum.Text.Trim() = "" OrElse txtStockNum.Text = "000000" Then Return ""
        ' Stock numbers are zero-padded to six digits, so "123" is looked up as "000123".
        Dim Info As Requisition.StoresInfo = CurrentReq.GetStoresInfo(txtStockNum.Text.PadLeft(6, "0"c), CurrentReq.Warehouse(True))

        ' A Nothing District is treated as a failed lookup, and its error text is shown in the
        ' status bar and in a message box.
        If IsNothing(Info.District) Then
            DisplayStatus(Info.ErrorText)
            MsgBox(Info.ErrorText, , "Requisition Entry")
            Return ""
        Else
            ' Only the first 36 characters of the short description are used.
            If UserSecurityManager.USERSEC_PXSTORES.UseDescription Then txtDesc.Text = Mid(Info.ItemDesc, 1, 36).Trim()
            ' When this is enabled it replaces any short description set above with the expanded
            ' lines joined by newlines. If there are no expanded lines, the description becomes
            ' empty.
            If UserSecurityManager.USERSEC_PXSTORES.UseExtenedDesc Then
                Dim strDesc As String = ""
                Try
                    If Not IsNothing(Info.ExpandedDesc) Then
                        For i As Integer = 0 To UBound(Info.ExpandedDesc)
                            If strDesc = "" Then
                                strDesc &= Info.ExpandedDesc(i)
                            Else
                                strDesc &= vbNewLine
                                strDesc &= Info.ExpandedDesc(i)
                            End If
                        Next
                    End If
                Catch ex As Exception
                End Try

                txtDesc.Text = strDesc
            End If

            If UserSecurityManager.USERSEC_PXSTORES.UseItemPrice Then
                txtUnit.Text = Info.UnitIssue.Trim()
                txtUnitCost.Text = Info.Price.Trim()
            End If
            ComputeTotalCost()

            Return ""
        End If
    End Function

    ''' <summary>
    ''' Expands message codes in the description. Each code follows the special text character and
    ''' ends at the first space, CR or LF. Known codes are replaced by the Text of their row in
    ''' _dtMessages. Unknown codes keep the special character, so the text is unchanged.
    ''' </summary>
    Private Function ProcessMessage() As String
        If Not _USERSEC_PXENCM.SpecialTextCharacter.Trim() = "" AndAlso Not txtDesc.Text.Trim() = "" Then

            Dim AryHold() As String
            ' Segment 0 is the text before the first special character, and it is kept as is.
            AryHold = txtDesc.Text.Split(CChar(_USERSEC_PXENCM.SpecialTextCharacter))

            Dim i As Integer = 0
            ' The trailing space gives a code at the very end of the text a terminator. Without it
            ' the code would run to the end of the segment; the space is removed after the loop.
            AryHold(UBound(AryHold)) &= " "

            For i = 0 To UBound(AryHold)
                If i = 0 Then
                Else
                    Dim strHold As String = ""
                    Dim strMsg As String = ""
                    Try
                        ' The code's end is the earliest of space, CR or LF, ignoring any that are
                        ' absent (0). If none is found, the whole segment is the code.
                        Dim CarReturn1 As Integer = InStr(AryHold(i), vbCr)
                        Dim CarReturn2 As Integer = InStr(AryHold(i), vbLf)
                        Dim Space As Integer = InStr(AryHold(i), " ")
                        Dim IntPosition As Integer = Len(AryHold(i)) + 1

                        If Space <> 0 Then IntPosition = Space

                        If CarReturn1 < IntPosition AndAlso CarReturn1 <> 0 Then IntPosition = CarReturn1

                        If CarReturn2 < IntPosition AndAlso CarReturn2 <> 0 Then IntPosition = CarReturn2

                        strHold = Mid(AryHold(i), 1, IntPosition - 1)



                    Catch ex As Exception
                    End Try

                    Dim blnFound As Boolean = False
                    If Not strHold.Trim() = "" Then
                        ' Single quotes are doubled so a code containing one stays a valid
                        ' DataView filter literal.
                        Dim strSearch As String = "MsgID = '" & strHold.Replace("'", "''") & "'"
                        Dim dvTest As New System.Data.DataView(_dtMessages, strSearch, "MsgID", DataViewRowState.CurrentRows)
                        If dvTest.Count Then
                            blnFound = True
                            ' When several rows share the MsgID, the last one's Text wins.
                            For Each rView As DataRowView In dvTest
                                strMsg = rView("Text").ToString()
                            Next
                        End If
                    End If

                    If blnFound Then
                        ' With "~" as the special character, "See ~A1 now" splits into "See " and
                        ' "A1 now ". If A1 maps to "Alpha", the second segment becomes "Alpha now
                        ' ", and the joined result after trimming is "See Alpha now".
                        AryHold(i) = Mid(AryHold(i), Len(strHold) + 1)
                        AryHold(i) = strMsg & AryHold(i)
                    Else
                        AryHold(i) = _USERSEC_PXENCM.SpecialTextCharacter & AryHold(i)
                    End If
                End If

            Next

            'Need to remove the extra character that was added to make sure the last item was correctly processed.
            Try
                ' This drops the last character of the final segment, which is the space added
                ' before the loop.
                Dim IntPos As Integer = Len(AryHold(UBound(AryHold)))
                IntPos -= 1
                AryHold(UBound(AryHold)) = Mid(AryHold(UBound(AryHold)), 1, IntPos)
            Catch ex As Exception
            End Try

            Dim strResults As String = String.Join("", AryHold)
            txtDesc.Text = strResults

        End If
        Return ""
    End Function

    ''' <summary>
    ''' Computes the net total from the quantity, unit cost and discount type. "G" applies the
    ''' requisition discount percent, "P" applies the item's discount percent, "D" subtracts the
    ''' entered discount amount, and any other value applies no discount. With quantity 10, unit
    ''' cost 5 and a 10% discount, the total is 45 and the discount amount is 5.
    ''' </summary>
    Private Sub ComputeTotalCost()
        Try
            If cboDiscountFlag.SelectedValue.ToString().Trim() = "G" Then
                'Net Price After Discount = (Quantity*Unit Cost) - (Quantity*Unit Cost*(Discount/100))
                'Total Discount = (Quantity*Unit Cost) - Net Price After Discount
                txtTotalCost.ClipText = CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) - (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) * (CDbl(CurrentReq.Discount) / 100))
                ' The discount amount is derived from the total just written, so it must follow
                ' the total assignment.
                txtDiscountAmount.ClipText = CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) - CDbl(txtTotalCost.Text)
            ElseIf cboDiscountFlag.SelectedValue.ToString().Trim() = "P" Then
                'Net Price After Discount = (Quantity*Unit Cost) - (Quantity*Unit Cost*(Discount/100))
                'Total Discount = (Quantity*Unit Cost) - Net Price After Discount
                txtTotalCost.ClipText = CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) - (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) * (CDbl(txtDiscountPercent.Text) / 100))
                txtDiscountAmount.ClipText = CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) - CDbl(txtTotalCost.Text)
            ElseIf cboDiscountFlag.SelectedValue.ToString().Trim() = "D" Then
                'Net Price After Discount = (Quantity*Unit Cost) - Total Discount
                txtTotalCost.ClipText = CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) - CDbl(txtDiscountAmount.Text)
            Else
                txtTotalCost.ClipText = CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)
            End If

        Catch ex As Exception
            ' Any parse failure or missing discount selection sets the total to "0".
            txtTotalCost.ClipText = "0"
        End Try
    End Sub

    ''' <summary>
    ''' Applies add-mode defaults: the tax code, and a fixed-asset flag when any account class falls
    ''' in a fixed-asset object range.
    ''' </summary>
    Private Sub LoadDefaultValues()
        ' The dirty flag is saved here and restored at the end, so the defaults set below do not
        ' leave the form marked as changed.
        Dim BlnDirty As Boolean = _IsDirty
        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.AddMode Then

            If _USERSEC_PXENCM.SubjTaxPreset.Trim() <> "" Then
                Try
                    cboTax.SelectedValue = _USERSEC_PXENCM.SubjTaxPreset

                Catch ex As Exception
                End Try
            End If

            ' A _TaxDefault other than "B" overrides the preset chosen above.
            If _TaxDefault <> "B" Then
                cboTax.SelectedValue = _TaxDefault
            End If

            'Check to see if the default is a Fixed Asset or not.
            Try
                For Each AC As Requisition.AccountClassLayout In CurrentReq.AccountClassInfo
                    If Not AC.AccountClass.Trim() = "" Then

                        Dim Seg As Integer = GetObjectPartOfAccountClass(AC.AccountClass, CurrentDistRecord)
                        For Each Obj As GlobalServerCalls.FAData.FAObjectRanges In _FAObjectRanges.Records
                            ' The object segment must fall within a range, inclusive at both ends.
                            ' The first match sets "Y" and leaves both loops through Done.
                            If Seg >= Obj.FromValue AndAlso Seg <= Obj.ToValue Then
                                Try
                                    cboFA.SelectedValue = "Y"
                                Catch ex As Exception
                                End Try
                                GoTo Done
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
            End Try
        End If

' The label sits outside the add-mode block, so the dirty flag is restored in every mode.
Done:

        _IsDirty = BlnDirty

    End Sub

End Class
