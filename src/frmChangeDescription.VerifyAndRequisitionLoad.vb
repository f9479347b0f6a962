' Validates and loads one item of a change order on this form. LoadRequisition fills the item
' fields, the account-class grid grdMain and the item list grdItems from CurrentCO. It stores in
' column 13 of each grdItems row that item's index in CurrentCO. The navigation subs and
' FindRowForItemInGrid map between grid rows and that index through this column, then call
' LoadRequisition and EnableDisableFields. VerifyData checks the description, split amounts or
' percentages and the discount, and may write a remainder into grdMain. The two
' LoadCommentsIntoArray subs word-wrap txtDesc into the shared _strHoldArray, one at a fixed width
' of 36 and one at a configured width.
Imports VB = Microsoft.VisualBasic
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmChangeDescription
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows a message box and returns False at the first failed check, and returns True when all
    ''' checks pass. The checks run in this order: description, "SD" amounts, "SP" percentages, then
    ''' the discount against quantity times unit cost.
    ''' </summary>
    Private Function VerifyData() As Boolean
        If txtDesc.Text.Trim = "" Then
            MsgBox("A description must be entered.", MsgBoxStyle.OkOnly, "Change Description")
            Return False
        End If

        ' For split "SD", column 2 of grdMain holds one amount per account row. Non-zero amounts
        ' are rounded to cents and summed. A zero or unreadable amount on any row but the last is
        ' skipped, while a zero on the last row receives the remainder. Example: total cost 100.00
        ' and rows of 40.00, 50.00 and 0 set the last row to 10.00.
        If cboSplit.SelectedValue.ToString = "SD" Then
            Dim i As Integer = 0
            Dim dblTotalAmounts As Decimal = 0.0
            Dim dblAmount As Decimal = 0.0
            For i = 0 To grdMain.RowCount - 1
                Try
                    Try
                        ' Unparseable cell values count as zero here, so on the last row they are
                        ' overwritten by the remainder.
                        dblAmount = CDec(grdMain.GetCellValue(2, i))
                    Catch ex As Exception
                        dblAmount = 0.0
                    End Try
                    If dblAmount = 0 Then
                        If i = (grdMain.RowCount - 1) Then
                            'This is the last row in the grid.  We can assign it the remainder of the calculation
                            'Do a check to see if the total tax plus the total cost equates to the total cost.
                            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                                ' With base tax displayed, the expected total is the total cost
                                ' plus tax at txtRate percent when cboTax is "Y", rounded to cents
                                ' away from zero. Example: 100.00 at rate 8 gives 8.00 tax and an
                                ' expected 108.00, so with rows of 40.00 and 50.00 the last row
                                ' gets 18.00.
                                Dim decBaseTotalCost As Decimal = CDec(txtTotalCost.Text)
                                Dim decCalculatedTax As Decimal = 0.0
                                If cboTax.SelectedValue.ToString = "Y" Then
                                    decCalculatedTax += Math.Round(decBaseTotalCost * (CDec(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                                End If
                                Dim dblCalculatedTotalCost As Double = decBaseTotalCost + decCalculatedTax
                                ' If the earlier rows already reach the expected total, the last
                                ' row is left at zero.
                                If dblCalculatedTotalCost <> dblTotalAmounts Then
                                    grdMain.SetCellValue(2, i, Math.Round(dblCalculatedTotalCost - dblTotalAmounts, 2, MidpointRounding.AwayFromZero))
                                    ' The value is read back from the grid after writing, so the
                                    ' sum includes what the cell actually holds.
                                    Dim decdiff As Decimal = Math.Round(CDec(grdMain.GetCellValue(2, i)), 2, MidpointRounding.AwayFromZero)
                                    dblTotalAmounts += decdiff
                                End If
                            Else
                                If CDbl(txtTotalCost.Text) <> dblTotalAmounts Then
                                    grdMain.SetCellValue(2, i, Math.Round(CDbl(txtTotalCost.Text) - dblTotalAmounts, 2, MidpointRounding.AwayFromZero))
                                    dblTotalAmounts += Math.Round(CDec(grdMain.GetCellValue(2, i)), 2, MidpointRounding.AwayFromZero)
                                End If
                            End If
                        Else
                            'Do Nothing, this is not the last row.
                        End If
                    Else
                        dblTotalAmounts += Math.Round(dblAmount, 2, MidpointRounding.AwayFromZero)
                    End If
                Catch ex As Exception
                    dblTotalAmounts += 0
                End Try
            Next i

            ' Recomputes the expected total the same way as for the last row and requires an exact
            ' match with the summed, rounded amounts.
            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                Dim decBaseTotalCost As Decimal = CDec(txtTotalCost.Text)
                Dim decCalculatedTax As Decimal = 0.0
                If cboTax.SelectedValue.ToString = "Y" Then
                    decCalculatedTax += Math.Round(decBaseTotalCost * (CDec(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                End If
                Dim dblCalculatedTotalCost As Decimal = decBaseTotalCost + decCalculatedTax
                If dblCalculatedTotalCost = dblTotalAmounts Then
                Else
                    MsgBox("The total Item Amounts plus tax are not equal the Total Cost.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Return False
                End If
            Else
                'It is not possible to check the grids total against the textbox because if it is zero then it will
                'throw off the total which is calculated as the remainder.
                If CDec(txtTotalCost.Text) <> dblTotalAmounts Then
                    MsgBox("The total Item Amounts are not equal the Total Cost.", MsgBoxStyle.OkOnly, "Change Description")
                    Return False
                End If
            End If


        End If

        ' if split by percent, must equal 100%
        If cboSplit.SelectedValue.ToString = "SP" Then
            Dim i As Integer = 0
            Dim decTotalPercents As Decimal = 0.0
            Dim decPercent As Decimal = 0.0
            For i = 0 To grdMain.RowCount - 1
                Try
                    ' Percentages come from column 3, and unreadable cells add nothing. The sum
                    ' must be exactly 100, with no rounding.
                    decPercent = CDec(grdMain.GetCellValue(3, i))
                    decTotalPercents += decPercent
                Catch ex As Exception
                    decTotalPercents += 0.0
                End Try
            Next i
            If 100.0 <> decTotalPercents Then
                MsgBox("The total Item Percentages must be equal to 100%.", MsgBoxStyle.OkOnly, "Change Description")
                Return False
            End If
        End If

        ' Unreadable quantity, unit cost or discount values stay at zero.
        Dim dblTotQty As Double = 0.0
        Try
            dblTotQty = CDbl(txtQuantity.Text)
        Catch ex As Exception
        End Try
        Dim dblTotUnitCost As Double = 0.0
        Try
            dblTotUnitCost = CDbl(txtUnitCost.Text)
        Catch ex As Exception
        End Try
        Dim dblDiscountAmount As Double = 0.0
        Try
            dblDiscountAmount = CDbl(txtDiscountAmount.Text)
        Catch ex As Exception
        End Try

        ' When quantity times unit cost is positive, the discount may be at most that product.
        ' When the product is zero or negative, any positive discount is rejected. For example,
        ' quantity 0 with a discount of 5.00 fails here.
        If dblTotQty * dblTotUnitCost > 0 Then
            If dblDiscountAmount > dblTotQty * dblTotUnitCost Then
                MsgBox("The discount amount cannot be greater than the total amount of the item.", MsgBoxStyle.OkOnly, "Change Description")
                Return False
            End If
        Else
            If dblDiscountAmount > 0 Then
                MsgBox("A discount amount cannot be entered for an item with a negative total amount.", MsgBoxStyle.OkOnly, "Change Description")
                Return False
            End If
        End If

        Return True

    End Function


    ''' <summary>
    ''' Resets the item entry fields, setting total cost to "0.00" rather than empty. An exception
    ''' on any assignment is swallowed and skips the assignments after it.
    ''' </summary>
    Private Sub ClearFieldsForDisplayLine()
        Try
            cboSplit.SelectedValue = ""
            txtQuantity.Text = ""
            txtUnit.Text = ""
            txtUnitCost.Text = ""
            txtTotalCost.Text = "0.00"
            cboTax.SelectedValue = ""
            txtStockNum.Text = ""
            cboFA.SelectedValue = ""
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Word-wraps txtDesc into _strHoldArray at no more than 36 characters per line, replacing what
    ''' the array held. An empty or all-blank description leaves a single empty element.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayMPE()
        'Write the Description fields

        Dim i As Integer
        Dim j As Integer = 0
        Dim intLine As Integer = 0
        Dim lngPosition As Integer
        Dim strDesc As String = txtDesc.Text
        Dim strWork As String = ""
        Dim strLine As String = ""
        Dim strPhraseHoldForRight As String = ""
        Dim bytLoadFlag As Boolean = False

        'load the first Description into array
        ReDim _strHoldArray(0)
        _strHoldArray(0) = ""

        ' j counts the characters on the current line, and LF is dropped. A CR ends the line
        ' unless it is the last or second-to-last character, so a trailing CR LF adds no empty
        ' line. Consecutive CR LF pairs store empty lines.
        For i = 1 To Len(strDesc)
            strWork = Mid(strDesc, i, 1)
            If strWork = vbCr Then
                If Len(strDesc) - i > 1 Then
                    bytLoadFlag = True
                End If
            ElseIf strWork = vbLf Then
                'ignore
            Else
                strLine = strLine & strWork
                j = j + 1
            End If

            strPhraseHoldForRight = ""
            ' The line breaks on its 37th character. With its last space at position p no greater
            ' than 36, the line keeps characters 1 to p, trailing space included, and characters
            ' p+1 to 37 carry over. Example: a space at 30 stores 30 characters and carries 7,
            ' setting j to 7.
            If j > 36 Then
                lngPosition = InStrRev(strLine, " ")
                ' With no space in the first 36, the line is cut hard at 36 and only the 37th
                ' character carries over.
                If lngPosition = 0 OrElse lngPosition > 36 Then
                    ' This branch also runs when the last space is the 37th character itself. The
                    ' carried space is blank, so the next line starts empty.
                    strPhraseHoldForRight = Mid(strLine, 37, 1)
                    strLine = Mid(strLine, 1, 36)
                    bytLoadFlag = True
                Else
                    strPhraseHoldForRight = Mid(strLine, lngPosition + 1, 37 - lngPosition)
                    strLine = Mid(strLine, 1, lngPosition)
                    bytLoadFlag = True
                End If
            End If
            ' Appends the finished line, growing the array by one, then resets the line and its
            ' counter.
            If bytLoadFlag = True Then
                ReDim Preserve _strHoldArray(intLine)
                _strHoldArray(intLine) = strLine
                intLine = intLine + 1
                j = 0
                bytLoadFlag = False
                strLine = ""
            End If
            ' Blank carry-overs are discarded, so the next line starts empty with j at 0.
            If strPhraseHoldForRight.Trim <> "" Then
                strLine = strPhraseHoldForRight
                j = Len(strPhraseHoldForRight)
            End If
        Next
        ' Stores any text left after the last character unless it is blank.
        If strLine.Trim <> "" Then
            ReDim Preserve _strHoldArray(intLine)
            _strHoldArray(intLine) = strLine
            intLine = intLine + 1
        End If
    End Sub

    ''' <summary>
    ''' Wraps the same way as LoadCommentsIntoArrayMPE, but the width comes from DescriptionLength,
    ''' read once before the loop. A line breaks when it exceeds that width, and the carry-over runs
    ''' from after the last space to position width+1.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayQDBI()
        'Write the Description fields

        Dim i As Integer
        Dim j As Integer = 0
        Dim intLine As Integer = 0
        Dim lngPosition As Integer
        Dim strDesc As String = txtDesc.Text
        Dim strWork As String = ""
        Dim strLine As String = ""
        Dim strPhraseHoldForRight As String = ""
        Dim bytLoadFlag As Boolean = False

        'load the first Description into array
        ReDim _strHoldArray(0)
        _strHoldArray(0) = ""

        Dim intLenAllowed As Integer = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength

        For i = 1 To Len(strDesc)
            strWork = Mid(strDesc, i, 1)
            If strWork = vbCr Then
                If Len(strDesc) - i > 1 Then
                    bytLoadFlag = True
                End If
            ElseIf strWork = vbLf Then
                'ignore
            Else
                strLine = strLine & strWork
                j = j + 1
            End If

            strPhraseHoldForRight = ""
            If j > intLenAllowed Then
                lngPosition = InStrRev(strLine, " ")
                If lngPosition = 0 OrElse lngPosition > intLenAllowed Then
                    strPhraseHoldForRight = Mid(strLine, intLenAllowed + 1, 1)
                    strLine = Mid(strLine, 1, intLenAllowed)
                    bytLoadFlag = True
                Else
                    strPhraseHoldForRight = Mid(strLine, lngPosition + 1, intLenAllowed + 1 - lngPosition)
                    strLine = Mid(strLine, 1, lngPosition)
                    bytLoadFlag = True
                End If
            End If
            If bytLoadFlag = True Then
                ReDim Preserve _strHoldArray(intLine)
                _strHoldArray(intLine) = strLine
                intLine = intLine + 1
                j = 0
                bytLoadFlag = False
                strLine = ""
            End If
            If strPhraseHoldForRight.Trim <> "" Then
                strLine = strPhraseHoldForRight
                j = Len(strPhraseHoldForRight)
            End If
        Next
        If strLine.Trim <> "" Then
            ReDim Preserve _strHoldArray(intLine)
            _strHoldArray(intLine) = strLine
            intLine = intLine + 1
        End If
    End Sub


#Region "Navigate Items Subs"

    ''' <summary>
    ''' Each navigation sub sets ItemPointer to an index into CurrentCO's items, then reloads the
    ''' form and refreshes which fields are enabled.
    ''' </summary>
    Private Sub GoToFirstItem()
        ItemPointer = CurrentCO.FirstValidItem
        LoadRequisition()
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Moves up one row in grdItems and reads the item index from column 13, staying put at the
    ''' first row. It steps through grid rows, so items left out of the list are skipped.
    ''' </summary>
    Private Sub GoToPreviousItem()
        Dim RowToSelect As Integer = FindRowForItemInGrid(ItemPointer)
        RowToSelect -= 1
        If RowToSelect < 0 Then RowToSelect = 0
        ItemPointer = CInt(grdItems.GetCellValue(13, RowToSelect))
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub GoToNextItem()
        Dim RowToSelect As Integer = FindRowForItemInGrid(ItemPointer)
        RowToSelect += 1
        ' At the last row the move is undone, so the selection stays put.
        If RowToSelect > grdItems.RowCount - 1 Then RowToSelect -= 1
        ItemPointer = CInt(grdItems.GetCellValue(13, RowToSelect))
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub GoToLastItem()
        ItemPointer = CurrentCO.LastValidItem
        LoadRequisition()
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' If the selected row's column 13 cannot be read as an integer, nothing is reloaded.
    ''' </summary>
    Private Sub GoToSelectedItem()
        Try
            ItemPointer = CInt(grdItems.GetCellValue(13, grdItems.RowIndex))
        Catch ex As Exception
            Exit Sub
        End Try
        LoadRequisition()
        EnableDisableFields()
    End Sub

#End Region

#Region "Requisition Data Loading Subs"

    ''' <summary>
    ''' _InitialLoad is True while the screen is filled and is set back to False at the end. If
    ''' CurrentCO has no displayed items, only the heading is updated after clearing.
    ''' </summary>
    Private Sub LoadRequisition()
        _InitialLoad = True
        ClearScreen()
        grpItem.Text = "Item " & CurrentCO.ItemSeqNumber(ItemPointer) & " of " & CStr(CurrentCO.ItemDisplayedCount)
        If CurrentCO.ItemDisplayedCount = 0 Then
            Exit Sub
        End If

        txtItem.Text = CurrentCO.ItemNumber(ItemPointer)
        cboPrint.SelectedValue = CurrentCO.ItemPrint(ItemPointer)

        ' A blank item discount flag is defaulted and written back to CurrentCO. It becomes "N"
        ' when the order discount is zero, and otherwise "G", with the order discount copied as
        ' the item's percent. Any failure reading the discount falls back to "N".
        If CurrentCO.ItemDiscountFlag(ItemPointer).Trim = "" Then
            Try
                If CurrentCO.Discount = 0 Then
                    CurrentCO.ItemDiscountFlag(ItemPointer) = "N"
                Else
                    CurrentCO.ItemDiscountFlag(ItemPointer) = "G"
                    CurrentCO.ItemDiscountPercent(ItemPointer) = CurrentCO.Discount
                End If
            Catch ex As Exception
                CurrentCO.ItemDiscountFlag(ItemPointer) = "N"
            End Try
        End If
        cboDiscountFlag.SelectedValue = CurrentCO.ItemDiscountFlag(ItemPointer)

        ' Quantity, cost, tax, stock, asset and discount fields load only for items whose print
        ' value is "Y" or "S". Other items keep the cleared values.
        If CurrentCO.ItemPrint(ItemPointer) = "Y" Or CurrentCO.ItemPrint(ItemPointer) = "S" Then
            cboSplit.SelectedValue = CurrentCO.ItemSplit(ItemPointer)
            txtQuantity.ClipText = CurrentCO.ItemQuantity(ItemPointer)
            txtUnit.Text = CurrentCO.ItemUnit(ItemPointer)
            txtUnitCost.ClipText = CurrentCO.ItemUnitCost(ItemPointer)
            txtTotalCost.ClipText = CurrentCO.ItemTotalCost(ItemPointer)
            cboTax.SelectedValue = CurrentCO.ItemTax(ItemPointer)
            txtStockNum.Text = CurrentCO.ItemStockNumber(ItemPointer)
            cboFA.SelectedValue = CurrentCO.ItemAsset(ItemPointer)
            txtDiscountPercent.ClipText = CurrentCO.ItemDiscountPercent(ItemPointer)
            txtDiscountAmount.ClipText = CurrentCO.ItemDiscountAmount(ItemPointer)
        End If

        txtDesc.Text = CurrentCO.ItemDescription(ItemPointer)
        txtSubTax.Text = CurrentCO.ItemSubjectToTax
        txtRate.Text = CurrentCO.ItemRate
        txtSubTotal.Text = CurrentCO.ItemSubTotal
        txtTotalTax.Text = CurrentCO.ItemTaxTotal
        txtGrandTotal.Text = CurrentCO.ItemGrandTotal

        'Load Account Class
        Dim intLoopCounter As Integer = 0
        ' Adds one grdMain row per account class. Column 1 gets the class formatted through
        ' internalAcctControl, columns 4 and 5 get its amount and percent, and columns 2 and 3
        ' start at "0.00". A failure, such as a missing array, stops adding rows without notice.
        Dim aryAccountClasses() As Requisition.AccountClassLayout = CurrentCO.AccountClassInfo
        Try
            For intLoopCounter = 0 To UBound(aryAccountClasses)
                grdMain.AddRow()

                internalAcctControl.ClipText = aryAccountClasses(intLoopCounter).AccountClass

                grdMain.SetCellValue(1, intLoopCounter, internalAcctControl.FormattedText)
                grdMain.SetCellValue(4, intLoopCounter, aryAccountClasses(intLoopCounter).Amount)
                grdMain.SetCellValue(5, intLoopCounter, aryAccountClasses(intLoopCounter).Percent)
                grdMain.SetCellValue(2, intLoopCounter, "0.00")
                grdMain.SetCellValue(3, intLoopCounter, "0.00")
            Next
        Catch ex As Exception
        End Try

        If CurrentCO.ItemSplit(ItemPointer) = "SD" Or CurrentCO.ItemSplit(ItemPointer) = "SP" Then
            intLoopCounter = 0
            Dim aryItemAccountClass() As Requisition.ItemAccountLayout = CurrentCO.ItemAccountLineAmounts(ItemPointer)
            Try
                For intLoopCounter = 0 To UBound(aryItemAccountClass)
                    grdMain.SetCellValue(2, CInt(aryItemAccountClass(intLoopCounter).AcctLine) - 1, aryItemAccountClass(intLoopCounter).Amount)
                    grdMain.SetCellValue(3, CInt(aryItemAccountClass(intLoopCounter).AcctLine) - 1, aryItemAccountClass(intLoopCounter).Percent)
                Next
            Catch ex As Exception
            End Try
        End If

        'Update the Date Fields
        Try
            With CurrentCO
                If .DatePaid.Trim = "" Then
                    tsbDatePaid.Text = "Date Paid: N/A"
                Else
                    tsbDatePaid.Text = "Date Paid: " & .DatePaid
                End If
                ' A blank or "00" change order shows as N/A.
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
            Dim objItemsDataGrid As TELTANORGridNET = grdItems
            Dim i As Integer = 0
            Dim mtbItemsAmount As New TELTANORMoneyTextBoxControl
            mtbItemsAmount.AllowNegativeNumbers = False
            mtbItemsAmount.DisplayCommas = True
            mtbItemsAmount.DisplayDollarSign = False
            mtbItemsAmount.DisplayZeroWhenEmpty = True
            mtbItemsAmount.MoneyPrecision = 4
            Dim intGridRow As Integer = -1
            ' Rebuilds the item list, skipping items with status "D" or flagged as deleted.
            ' intGridRow counts only listed rows, while column 13 stores the CurrentCO index i.
            ' Example: with item 1 deleted, rows 0 to 3 hold indices 0, 2, 3 and 4.
            For i = 0 To CurrentCO.ItemCount - 1
                If CurrentCO.ItemStatus(i) = "D" OrElse CurrentCO.ItemDeleted(i) Then
                    ' Do nothing
                Else
                    objItemsDataGrid.AddRow()
                    intGridRow += 1
                    objItemsDataGrid.SetCellValue(0, intGridRow, CurrentCO.ItemNumber(i))
                    objItemsDataGrid.SetCellValue(1, intGridRow, CurrentCO.ItemPrint(i))
                    objItemsDataGrid.SetCellValue(2, intGridRow, CurrentCO.ItemSplit(i))
                    ' Quantity shows no decimals when the server data type is "MPE" and two
                    ' otherwise. Unit cost uses four decimals and total cost two.
                    If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
                        mtbItemsAmount.MoneyPrecision = 0
                    Else
                        mtbItemsAmount.MoneyPrecision = 2
                    End If
                    mtbItemsAmount.ClipText = CurrentCO.ItemQuantity(i)
                    objItemsDataGrid.SetCellValue(3, intGridRow, mtbItemsAmount.Text)
                    objItemsDataGrid.SetCellValue(4, intGridRow, CurrentCO.ItemUnit(i))
                    mtbItemsAmount.MoneyPrecision = 4
                    mtbItemsAmount.ClipText = CurrentCO.ItemUnitCost(i)
                    objItemsDataGrid.SetCellValue(5, intGridRow, mtbItemsAmount.Text)
                    mtbItemsAmount.MoneyPrecision = 2
                    mtbItemsAmount.ClipText = CurrentCO.ItemTotalCost(i)
                    objItemsDataGrid.SetCellValue(6, intGridRow, mtbItemsAmount.Text)
                    objItemsDataGrid.SetCellValue(7, intGridRow, CurrentCO.ItemTax(i))
                    objItemsDataGrid.SetCellValue(8, intGridRow, CurrentCO.ItemStockNumber(i))
                    objItemsDataGrid.SetCellValue(9, intGridRow, CurrentCO.ItemAsset(i))
                    ' Discount columns 10 to 12 are filled only when the server data type is not
                    ' "MPE".
                    If EntryPoint._MySocketProxy.ServerDataType.Trim <> "MPE" Then
                        objItemsDataGrid.SetCellValue(10, intGridRow, CurrentCO.ItemDiscountFlag(i))
                        mtbItemsAmount.MoneyPrecision = 4
                        mtbItemsAmount.ClipText = CurrentCO.ItemDiscountPercent(i)
                        objItemsDataGrid.SetCellValue(11, intGridRow, mtbItemsAmount.Text)
                        mtbItemsAmount.MoneyPrecision = 2
                        mtbItemsAmount.ClipText = CurrentCO.ItemDiscountAmount(i)
                        objItemsDataGrid.SetCellValue(12, intGridRow, mtbItemsAmount.Text)
                    End If
                    objItemsDataGrid.SetCellValue(13, intGridRow, i)
                End If
            Next i
            objItemsDataGrid = Nothing
            ' Selects the row of the current item, falling back to row 0 when it is not found.
            Dim RowToSelect As Integer = FindRowForItemInGrid(ItemPointer)
            grdItems.GoToRow(RowToSelect)
        Catch ex As Exception
        End Try

        _InitialLoad = False
    End Sub

    ''' <summary>
    ''' Returns the grdItems row whose column 13 equals the given CurrentCO index, and the parameter
    ''' shadows the form's ItemPointer. The scan runs up to ItemDisplayedCount inclusive. A row that
    ''' cannot be read or converted ends the search with 0, as does no match, so 0 can also mean not
    ''' found. Example: with indices 0, 2, 3 and 4 listed, ItemPointer 3 gives row 2.
    ''' </summary>
    Private Function FindRowForItemInGrid(ItemPointer As Integer) As Integer
        Dim IndexToItemNumber As TELTANORGridNET = grdItems
        Dim RowCount As Integer = 0
        Try
            For RowCount = 0 To CurrentCO.ItemDisplayedCount
                If CInt(IndexToItemNumber.GetCellValue(13, RowCount)) = ItemPointer Then
                    Return RowCount
                End If
            Next RowCount
        Catch ex As Exception
            Return 0
        End Try
        IndexToItemNumber = Nothing
        Return 0
    End Function

#End Region
End Class
