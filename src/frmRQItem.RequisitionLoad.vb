' Fills the requisition item form from CurrentReq: the detail fields for the item at ItemPointer,
' the account grid grdMain with its split amounts, the status strip labels and the grdItems list
' of every non-deleted item. ClearScreen runs first and empties both grids, so the rows
' LoadRequisition adds start at index 0. That is what lets grdMain rows match account and split
' line numbers. FindRowForItemInGrid maps an item index back to its list row through hidden column
' 15, which LoadRequisition fills. Errors inside the account, split and list sections are caught
' and ignored, so the load still reaches the closing flag reset and EnableDisableFields.
Option Explicit On
Imports QSSNETPOReqLookup
Partial Public Class frmRQItem
    Inherits System.Windows.Forms.Form

    Private Sub LoadRequisition()

        ' _InitialLoad stays True for the whole fill and is set back to False on both exit paths,
        ' the empty case and the normal end.
        _InitialLoad = True

        ClearScreen()

        ' Written before the empty check, so the caption shows, for example, "Item 3 of 5" even
        ' when nothing else is loaded.
        grpItem.Text = "Item " & CurrentReq.ItemSeqNumber(ItemPointer) & " of " & CurrentReq.ItemDisplayedCount

        ' With no displayed items, the detail fields and both grids stay cleared and nothing
        ' indexed by ItemPointer is read.
        If CurrentReq.ItemDisplayedCount = 0 Then
            _InitialLoad = False
            _IsDirty = False
            EnableDisableFields()
            Exit Sub
        End If

        txtItem.Text = CurrentReq.ItemNumber(ItemPointer)

        cboPrint.SelectedValue = CurrentReq.ItemPrint(ItemPointer)
        Dim i As Integer = 0
        Dim accts() As Requisition.AccountClassLayout
        ' A blank discount flag is defaulted from the requisition-level Discount and written back
        ' into CurrentReq. Discount 0 gives "N", and Discount 5 gives "G" with ItemDiscountPercent
        ' set to 5. If reading Discount throws, the flag falls back to "N".
        If CurrentReq.ItemDiscountFlag(ItemPointer).Trim = "" Then
            Try
                If CurrentReq.Discount = 0 Then
                    CurrentReq.ItemDiscountFlag(ItemPointer) = "N"
                Else
                    CurrentReq.ItemDiscountFlag(ItemPointer) = "G"
                    CurrentReq.ItemDiscountPercent(ItemPointer) = CurrentReq.Discount
                End If
            Catch ex As Exception
                CurrentReq.ItemDiscountFlag(ItemPointer) = "N"
            End Try
        End If
        cboDiscountFlag.SelectedValue = CurrentReq.ItemDiscountFlag(ItemPointer)

        ' Quantity, cost, tax and discount fields are filled only for print values "Y" or "S".
        ' Other values leave them as ClearScreen reset them.
        If CurrentReq.ItemPrint(ItemPointer) = "Y" Or CurrentReq.ItemPrint(ItemPointer) = "S" Then
            cboSplit.SelectedValue = CurrentReq.ItemSplit(ItemPointer)
            txtQuantity.ClipText = CurrentReq.ItemQuantity(ItemPointer)
            txtUnit.Text = CurrentReq.ItemUnit(ItemPointer)
            txtUnitCost.ClipText = CurrentReq.ItemUnitCost(ItemPointer)
            txtTotalCost.ClipText = CurrentReq.ItemTotalCost(ItemPointer)
            cboTax.SelectedValue = CurrentReq.ItemTax(ItemPointer)
            txtStockNum.Text = CurrentReq.ItemStockNumber(ItemPointer)
            cboFA.SelectedValue = CurrentReq.ItemAsset(ItemPointer)
            txtDiscountPercent.ClipText = CurrentReq.ItemDiscountPercent(ItemPointer)
            txtDiscountAmount.ClipText = CurrentReq.ItemDiscountAmount(ItemPointer)

        End If
        txtDesc.Text = CurrentReq.ItemDescription(ItemPointer)


        ' These totals come from requisition-level properties, not from the current item.
        txtSubTax.Text = CurrentReq.ItemSubjectToTax


        txtRate.Text = CurrentReq.ItemRate
        txtSubTotal.Text = CurrentReq.ItemSubTotal
        txtTotalTax.Text = CurrentReq.ItemTaxTotal
        txtGrandTotal.Text = CurrentReq.ItemGrandTotal

        'load acct info into grid

        i = 0
        accts = CurrentReq.AccountClassInfo

        Try
            ' One grdMain row per account class: column 1 holds the class formatted through
            ' internalAcctControl, and columns 4 and 5 hold the class amount and percent. Split
            ' columns 2 and 3 start at "0.00". If UBound throws, the catch leaves the remaining
            ' classes unadded.
            For i = 0 To UBound(accts)
                grdMain.AddRow()
                internalAcctControl.ClipText = accts(i).AccountClass
                grdMain.SetCellValue(1, i, internalAcctControl.FormattedText)
                grdMain.SetCellValue(4, i, accts(i).Amount)
                grdMain.SetCellValue(5, i, accts(i).Percent)
                grdMain.SetCellValue(2, i, "0.00")
                grdMain.SetCellValue(3, i, "0.00")
            Next
        Catch ex As Exception

        End Try

        ' Split overrides apply when the item split is "SD" or "SP", or when the combo's selected
        ' value is numeric.
        If (CurrentReq.ItemSplit(ItemPointer) = "SD") OrElse (CurrentReq.ItemSplit(ItemPointer) = "SP") OrElse (IsNumeric(cboSplit.SelectedValue.ToString)) Then
            i = 0
            Dim splits() As Requisition.ItemAccountLayout = CurrentReq.ItemAccountLineAmounts(ItemPointer)
            Try
                For i = 0 To UBound(splits)
                    ' AcctLine is 1-based while grid rows are 0-based, so AcctLine "3" writes row
                    ' 2. An exception stops the remaining splits.
                    grdMain.SetCellValue(2, CInt(splits(i).AcctLine) - 1, splits(i).Amount)
                    grdMain.SetCellValue(3, CInt(splits(i).AcctLine) - 1, splits(i).Percent)
                Next
            Catch ex As Exception

            End Try
        End If

        Try
            With CurrentReq
                If .DatePaid.Trim = "" Then
                    tsbDatePaid.Text = "Date Paid: N/A"
                Else
                    tsbDatePaid.Text = "Date Paid: " & .DatePaid
                End If

                ' A change order of "00" is shown as N/A, the same as a blank one.
                If .ChangeOrder.Trim = "" Or .ChangeOrder = "00" Then
                    tsbChangeOrder.Text = "Change Order: N/A"
                Else
                    tsbChangeOrder.Text = "Change Order: " & .ChangeOrder
                End If

                If .DatePrinted.Trim = "" Then
                    tsbPrinted.Text = "Date Printed: N/A"
                Else
                    tsbPrinted.Text = "Date Printed: " & .DatePrinted
                End If
                tsbAudit.Text = .AuditInfo
            End With

            With grdItems
                Dim x As Integer = 0
                ' Never shown on screen; it only formats values as text, and its precision is
                ' reset before each column is formatted.
                Dim parse As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
                parse.AllowNegativeNumbers = False
                parse.DisplayCommas = True
                parse.DisplayDollarSign = False
                parse.DisplayZeroWhenEmpty = True
                parse.MoneyPrecision = 4
                Dim LastRow As Integer = -1

                For x = 0 To CurrentReq.ItemCount - 1
                    ' LastRow advances only for items that are kept, so skipped items leave no
                    ' gaps while x keeps the item's index within CurrentReq.
                    If CurrentReq.ItemStatus(x) <> "D" AndAlso CurrentReq(x) = False Then
                        .AddRow()
                        LastRow += 1
                        .SetCellValue(0, LastRow, CurrentReq.ItemNumber(x))
                        .SetCellValue(1, LastRow, CurrentReq.ItemPrint(x))
                        .SetCellValue(2, LastRow, CurrentReq.ItemSplit(x))
                        ' Quantity is formatted with 0 decimals when the server data type is
                        ' "MPE", otherwise with 2.
                        If (_MySocketProxy.ServerDataType.Trim = "MPE") Then
                            parse.MoneyPrecision = 0
                        Else
                            parse.MoneyPrecision = 2
                        End If
                        parse.ClipText = CurrentReq.ItemQuantity(x)
                        .SetCellValue(3, LastRow, parse.Text)
                        .SetCellValue(4, LastRow, CurrentReq.ItemUnit(x))
                        parse.MoneyPrecision = 4
                        parse.ClipText = CurrentReq.ItemUnitCost(x)
                        .SetCellValue(5, LastRow, parse.Text)
                        parse.MoneyPrecision = 2
                        parse.ClipText = CurrentReq.ItemTotalCost(x)
                        .SetCellValue(6, LastRow, parse.Text)
                        If CurrentReq.ItemTax(x) = "Y" Then
                            Dim ttotal As Decimal = 0
                            Try
                                ' Tax is total cost times rate over 100, rounded to 2 places away
                                ' from zero. Total 125.50 at rate 6 gives 7.53, and column 8 then
                                ' shows 133.03. A failed conversion leaves 0.
                                ttotal += Math.Round((CDec(CurrentReq.ItemTotalCost(x)) * (CDec(CurrentReq.ItemRate) / 100)), 2, MidpointRounding.AwayFromZero)
                            Catch ex As Exception

                            End Try
                            parse.ClipText = ttotal.ToString
                            .SetCellValue(7, LastRow, parse.Text)
                            Dim tmpTotal As Decimal = 0
                            Try
                                tmpTotal = ttotal + CDec(CurrentReq.ItemTotalCost(x))
                            Catch ex As Exception

                            End Try
                            parse.ClipText = tmpTotal.ToString
                            .SetCellValue(8, LastRow, parse.Text)
                        Else
                            .SetCellValue(7, LastRow, "0.00")
                            .SetCellValue(8, LastRow, parse.Text)
                        End If

                        .SetCellValue(9, LastRow, CurrentReq.ItemTax(x))

                        .SetCellValue(10, LastRow, CurrentReq.ItemStockNumber(x))
                        .SetCellValue(11, LastRow, CurrentReq.ItemAsset(x))

                        ' Discount columns 12 to 14 are left empty for "MPE" servers.
                        If _MySocketProxy.ServerDataType.Trim <> "MPE" Then
                            .SetCellValue(12, LastRow, CurrentReq.ItemDiscountFlag(x))
                            parse.MoneyPrecision = 4
                            parse.ClipText = CurrentReq.ItemDiscountPercent(x)

                            .SetCellValue(13, LastRow, parse.Text)
                            parse.MoneyPrecision = 2
                            parse.ClipText = CurrentReq.ItemDiscountAmount(x)

                            .SetCellValue(14, LastRow, parse.Text)
                        End If
                        ' Column 15 holds the item index x, which FindRowForItemInGrid matches
                        ' against ItemPointer.
                        .SetCellValue(15, LastRow, x)

                    End If
                Next x

            End With
            'Get the row for the item in the grid,
            'finding the row by the seq
            Dim irow As Integer = FindRowForItemInGrid(ItemPointer)
            ' Selects the list row of the current item. The helper returns row 0 when no row
            ' matches.
            grdItems.GoToRow(irow)
        Catch ex As Exception

        End Try

        _InitialLoad = False
        ' Clears the dirty flag after loading, so the values just loaded are not counted as user
        ' edits.
        _IsDirty = False

        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Scans rows 0 through ItemDisplayedCount, with the upper bound included, for the first row
    ''' whose column 15 equals ItemPointer. No match or any exception returns 0. With item 1
    ''' deleted, rows 0 and 1 hold indexes 0 and 2, so ItemPointer 2 maps to row 1.
    ''' </summary>
    Private Function FindRowForItemInGrid(ByVal ItemPointer As Integer) As Integer

        Dim i As Integer = 0

        With grdItems
            Try
                For i = 0 To CurrentReq.ItemDisplayedCount
                    If CInt(.GetCellValue(15, i)) = ItemPointer Then
                        Return i
                    End If
                Next
            Catch ex As Exception
                Return 0
            End Try
        End With

        Return 0

    End Function

    ''' <summary>
    ''' Resets the direct children of grpItem by their exact runtime type, so a control of a derived
    ''' type matches no branch and is left as it is. It then empties the totals boxes and both
    ''' grids, and LoadRequisition depends on that to add rows from index 0.
    ''' </summary>
    Private Sub ClearScreen()

        Dim Ctl As Control
        For Each Ctl In grpItem.Controls
            If Ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORCheckBox) Then
                DirectCast(Ctl, TELTANORSystem.GUI.Controls.TELTANORCheckBox).Checked = False
            ElseIf Ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORComboBox) Then
                Try
                    ' Any error from setting index 0 is ignored, and the remaining controls are
                    ' still reset.
                    DirectCast(Ctl, TELTANORSystem.GUI.Controls.TELTANORComboBox).SelectedIndex = 0
                Catch ex As Exception

                End Try
            ElseIf Ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) Then
                DirectCast(Ctl, TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2).ClearDate()
            ElseIf Ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORTextBox) Then
                DirectCast(Ctl, TELTANORSystem.GUI.Controls.TELTANORTextBox).Clear()
            ElseIf Ctl.GetType Is GetType(System.Windows.Forms.MaskedTextBox) Then
                DirectCast(Ctl, System.Windows.Forms.MaskedTextBox).Clear()
            ElseIf Ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl) Then
                DirectCast(Ctl, TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl).Clear()
            End If
        Next

        'reset the values
        txtSubTax.Clear()
        txtRate.Clear()
        txtSubTotal.Clear()
        txtTotalTax.Clear()
        txtGrandTotal.Clear()
        txtUnit.Text = ""

        ' Both grids must be empty here, because LoadRequisition writes cells by row index counted
        ' from 0.
        grdMain.ClearGrid()
        grdItems.ClearGrid()

    End Sub


End Class
