' Checks an edited change-order item before it is accepted, wraps its description into fixed-width
' lines, and moves between items and displays them on the form. VerifyData works on the item
' fields and the account grid grdMain, where column 2 holds dollar amounts and column 3 holds
' percentages, and it can write a remainder into that grid. The two wrapping routines rebuild the
' shared _strHoldArray from txtDesc. The navigation routines set ItemPointer, an index into
' CurrentCO's items, using column 14 of grdItems to map grid rows back to item indexes. Each one
' then calls LoadRequisition, which refills every control and both grids, and after that
' EnableDisableFields.
Imports QSSNETShared
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports QSSNETPOReqLookup

Partial Public Class frmChangeDelete
    Inherits System.Windows.Forms.Form

#Region "Internal Functions"
    ''' <summary>
    ''' Runs its checks in a fixed order: description, split distribution, then discount. The first
    ''' failure shows a message box and returns False. In SD mode it may also write a computed
    ''' remainder into the last grdMain row before comparing totals.
    ''' </summary>
    Private Function VerifyData() As Boolean
        Dim decAcctPercents As Decimal
        Dim decGrandTot As Decimal
        Dim decDollarTot As Decimal
        Dim intAcctCounter As Integer
        Dim decCurrentLineAmount As Decimal
        Dim decCurrRate As Decimal
        Dim decLineWithoutTax As Decimal
        Dim decTaxPerLine As Decimal
        Dim decHoldTaxTotal As Decimal
        Dim dblQuantity As Double
        Dim dblUnitCost As Double
        Dim dblDiscount As Double

        If txtDesc.Text.Trim = "" Then
            MsgBox("A description must be entered.", MsgBoxStyle.OkOnly, "Delete Item")
            VerifyData = False
            Exit Function
        End If

        If cboSplit.SelectedValue.ToString = "SD" Then 'Verify that the line item amounts equal the total amount
            intAcctCounter = 0
            decGrandTot = 0
            decCurrentLineAmount = 0
            ' Sums the rounded dollar amounts row by row, and a cell that cannot be converted
            ' counts as zero. Only the last row, when it is zero, receives the balance. Example:
            ' total 100.00 with rows 40.00 and 0 sets the last row to 60.00, so the grand total
            ' becomes 100.00.
            For intAcctCounter = 0 To grdMain.RowCount - 1
                Try
                    Try
                        decCurrentLineAmount = CDec(grdMain.GetCellValue(2, intAcctCounter))
                    Catch ex As Exception
                        decCurrentLineAmount = 0
                    End Try
                    If decCurrentLineAmount = 0 Then
                        If intAcctCounter = grdMain.RowCount - 1 Then
                            ' When base tax is shown on SD items and the item is taxed, the target
                            ' is total cost plus tax at txtRate percent. Example: 100.00 at rate 6
                            ' gives 6.00 tax and a target of 106.00.
                            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                                decCurrRate = CDec(txtTotalCost.Text)
                                decTaxPerLine = 0
                                If cboTax.SelectedValue.ToString = "Y" Then
                                    decTaxPerLine += Math.Round(decCurrRate * (CDec(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                                End If
                                ' dblDiscount is used here only to hold the target amount (cost
                                ' plus tax); it is reset before the real discount check further
                                ' down.
                                dblDiscount = decCurrRate + decTaxPerLine
                                If dblDiscount <> decGrandTot Then
                                    ' The balance written into the last row is added back into the
                                    ' running total, so afterwards the sum matches the target. If
                                    ' the target has already been exceeded, this balance is
                                    ' negative.
                                    grdMain.SetCellValue(2, intAcctCounter, Math.Round(dblDiscount - decGrandTot, 2, MidpointRounding.AwayFromZero))
                                    decDollarTot = Math.Round(CDec(grdMain.GetCellValue(2, intAcctCounter)), 2, MidpointRounding.AwayFromZero)
                                    decGrandTot += decDollarTot
                                End If
                            Else
                                If CDbl(txtTotalCost.Text) <> decGrandTot Then
                                    grdMain.SetCellValue(2, intAcctCounter, Math.Round(CDbl(txtTotalCost.Text) - decGrandTot, 2, MidpointRounding.AwayFromZero))
                                    decDollarTot = Math.Round(CDec(grdMain.GetCellValue(2, intAcctCounter)), 2, MidpointRounding.AwayFromZero)
                                    decGrandTot += decDollarTot
                                End If
                            End If
                        End If
                    Else
                        decGrandTot += Math.Round(decCurrentLineAmount, 2, MidpointRounding.AwayFromZero)
                    End If
                Catch ex As Exception
                    ' Any other failure in a row, such as an unconvertible total cost, leaves that
                    ' row out of the sum.
                    decGrandTot += 0
                End Try
            Next intAcctCounter

            ' The comparison uses the same target as the auto-fill above. A zero last row
            ' therefore always balances, and a mismatch comes from a nonzero last row that does
            ' not make up the difference.
            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                decCurrRate = CDec(txtTotalCost.Text)
                decHoldTaxTotal = 0
                If cboTax.SelectedValue.ToString = "Y" Then
                    decHoldTaxTotal += Math.Round(decCurrRate * (CDec(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                End If
                decLineWithoutTax = decCurrRate + decHoldTaxTotal
                If decLineWithoutTax <> decGrandTot Then
                    MsgBox("The total Item Amounts plus tax are not equal the Total Cost.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    VerifyData = False
                    Exit Function
                End If
            Else
                If CDec(txtTotalCost.Text) <> decGrandTot Then
                    MsgBox("The total Item Amounts are not equal the Total Cost.", MsgBoxStyle.OkOnly, "Delete Item")
                    VerifyData = False
                    Exit Function
                End If
            End If
        End If

        ' SP percentages must add up to exactly 100, with unreadable cells counted as zero.
        ' Example: three rows of 33.33 sum to 99.99 and are rejected.
        If cboSplit.SelectedValue.ToString = "SP" Then
            intAcctCounter = 0
            decAcctPercents = 0
            For intAcctCounter = 0 To grdMain.RowCount - 1
                Try
                    decAcctPercents += CDec(grdMain.GetCellValue(3, intAcctCounter))
                Catch ex As Exception
                    decAcctPercents += 0
                End Try
            Next intAcctCounter
            If decAcctPercents <> 100 Then
                MsgBox("The total Item Percentages must be equal to 100%.", MsgBoxStyle.OkOnly, "Delete Item")
                VerifyData = False
                Exit Function
            End If
        End If

        ' Quantity, unit cost and discount that cannot be converted are each treated as 0 for the
        ' checks below.
        dblQuantity = 0
        Try
            dblQuantity = CDbl(txtQuantity.Text)
        Catch ex As Exception
        End Try
        dblUnitCost = 0
        Try
            dblUnitCost = CDbl(txtUnitCost.Text)
        Catch ex As Exception
        End Try
        dblDiscount = 0
        Try
            dblDiscount = CDbl(txtDiscountAmount.Text)
        Catch ex As Exception
        End Try
        ' With a positive extended amount, the discount may not exceed it: quantity 2 at 5.00
        ' allows at most 10.00, so a discount of 12 fails. With a zero or negative extended
        ' amount, any positive discount fails.
        If dblQuantity * dblUnitCost > 0 Then
            If dblDiscount > (dblQuantity * dblUnitCost) Then
                MsgBox("The discount amount cannot be greater than the total amount of the item.", MsgBoxStyle.OkOnly, "Delete Item")
                VerifyData = False
                Exit Function
            End If
        ElseIf dblDiscount > 0 Then
            MsgBox("A discount amount cannot be entered for an item with a negative total amount.", MsgBoxStyle.OkOnly, "Delete Item")
            VerifyData = False
            Exit Function
        End If

        VerifyData = True
    End Function

    ''' <summary>
    ''' Blanks the item entry fields and sets total cost to "0.00". If an assignment throws, the
    ''' remaining assignments are skipped and no message is shown.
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
    ''' Wraps txtDesc into _strHoldArray at 36 characters per entry and rebuilds the array from
    ''' index 0 on each call. Line feeds are dropped. A carriage return ends the current line unless
    ''' it falls within the last two characters of the text, as in a trailing CR LF.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayMPE()
        Dim strComments As String
        Dim intCount As Integer
        Dim intScanningPos As Integer
        Dim intLastSpace As Integer
        Dim strCurrentChar As String
        Dim strCurrentLine As String
        Dim strHoldChars As String
        Dim intCharCount As Integer
        Dim blnCRFound As Boolean

        strComments = txtDesc.Text
        intCount = 0
        intCharCount = 0
        strCurrentChar = ""
        strHoldChars = ""
        strCurrentLine = ""
        blnCRFound = False

        ' Entry 0 starts as an empty string, so an empty description leaves a single empty entry.
        ReDim _strHoldArray(0)

        _strHoldArray(0) = ""
        For intScanningPos = 1 To Len(strComments)
            strCurrentChar = Mid(strComments, intScanningPos, 1)
            If strCurrentChar = vbCr Then
                If Len(strComments) - intScanningPos > 1 Then
                    blnCRFound = True
                End If
            ElseIf strCurrentChar <> vbLf Then
                strCurrentLine &= strCurrentChar
                intCharCount += 1
            End If
            strHoldChars = ""
            ' Once a line passes 36 characters it is broken at its last space, and the space
            ' stays on the line. The rest is carried over; with no space in the first 36, the
            ' 37th character is carried. Example: with the last space at position 30, characters 31 to 37
            ' start the next line with a count of 7.
            If intCharCount > 36 Then
                intLastSpace = InStrRev(strCurrentLine, " ")
                If intLastSpace = 0 OrElse intLastSpace > 36 Then
                    strHoldChars = Mid(strCurrentLine, 37, 1)
                    strCurrentLine = Mid(strCurrentLine, 1, 36)
                    blnCRFound = True
                Else
                    strHoldChars = Mid(strCurrentLine, intLastSpace + 1, 37 - intLastSpace)
                    strCurrentLine = Mid(strCurrentLine, 1, intLastSpace)
                    blnCRFound = True
                End If
            End If
            ' Storing a line resets the character count, so the carry below, if it is kept, starts
            ' the next line's count at its own length.
            If blnCRFound Then
                ReDim Preserve _strHoldArray(intCount)
                _strHoldArray(intCount) = strCurrentLine
                intCount += 1
                intCharCount = 0
                blnCRFound = False
                strCurrentLine = ""
            End If
            ' A carry made only of spaces is dropped and the count stays at zero. If the 37th
            ' character is itself the last space, it is that carry, and the stored line is the
            ' first 36 characters.
            If strHoldChars.Trim <> "" Then
                strCurrentLine = strHoldChars
                intCharCount = Len(strHoldChars)
            End If
        Next intScanningPos

        ' Text left over at the end is stored as a last entry, unless it is only spaces.
        If strCurrentLine.Trim <> "" Then
            ReDim Preserve _strHoldArray(intCount)
            _strHoldArray(intCount) = strCurrentLine
            intCount += 1
        End If
    End Sub

    ''' <summary>
    ''' Same wrapping algorithm as the 36-character version, but the width comes from
    ''' UserSecurityManager.USERSEC_PODESLEN.DescriptionLength and is read once before the scan.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayQDBI()
        Dim strComments As String
        Dim intCount As Integer
        Dim intScanningPos As Integer
        Dim intLastSpace As Integer
        Dim strCurrentChar As String
        Dim strCurrentLine As String
        Dim strHoldChars As String
        Dim intCharCount As Integer
        Dim intMaxWidth As Integer
        Dim blnCRFound As Boolean

        strComments = txtDesc.Text
        intCount = 0
        intCharCount = 0
        strCurrentChar = ""
        strHoldChars = ""
        strCurrentLine = ""
        blnCRFound = False

        ReDim _strHoldArray(0)

        _strHoldArray(0) = ""
        intMaxWidth = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
        For intScanningPos = 1 To Len(strComments)
            strCurrentChar = Mid(strComments, intScanningPos, 1)
            If strCurrentChar = vbCr Then
                If Len(strComments) - intScanningPos > 1 Then
                    blnCRFound = True
                End If
            ElseIf strCurrentChar <> vbLf Then
                strCurrentLine &= strCurrentChar
                intCharCount += 1
            End If
            strHoldChars = ""
            ' Example with width 40: once the line reaches 41 characters and its last space is at
            ' position 35, the stored line keeps characters 1 to 35, including the space, and Mid
            ' takes 6 characters (36 to 41) as the carry.
            If intCharCount > intMaxWidth Then
                intLastSpace = InStrRev(strCurrentLine, " ")
                ' If there is no space within the width, the line is cut hard at the width and the
                ' single character just past it is carried.
                If intLastSpace = 0 OrElse intLastSpace > intMaxWidth Then
                    strHoldChars = Mid(strCurrentLine, intMaxWidth + 1, 1)
                    strCurrentLine = Mid(strCurrentLine, 1, intMaxWidth)
                    blnCRFound = True
                Else
                    strHoldChars = Mid(strCurrentLine, intLastSpace + 1, intMaxWidth + 1 - intLastSpace)
                    strCurrentLine = Mid(strCurrentLine, 1, intLastSpace)
                    blnCRFound = True
                End If
            End If
            If blnCRFound Then
                ReDim Preserve _strHoldArray(intCount)
                _strHoldArray(intCount) = strCurrentLine
                intCount += 1
                intCharCount = 0
                blnCRFound = False
                strCurrentLine = ""
            End If
            If strHoldChars.Trim <> "" Then
                strCurrentLine = strHoldChars
                intCharCount = Len(strHoldChars)
            End If
        Next intScanningPos

        If strCurrentLine.Trim <> "" Then
            ReDim Preserve _strHoldArray(intCount)
            _strHoldArray(intCount) = strCurrentLine
            intCount += 1
        End If
    End Sub

    ''' <summary>
    ''' Jumps to CurrentCO.FirstValidItem. Every navigation routine reloads the display before
    ''' calling EnableDisableFields, so field states are set against the newly loaded item.
    ''' </summary>
    Private Sub GoToFirstItem()
        ItemPointer = CurrentCO.FirstValidItem
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub GoToPreviousItem()
        Dim intRow As Integer

        ' Steps back one grid row from the current item's row, staying at row 0 on the first row.
        ' The item index is then read from column 14, because grid rows skip deleted and excluded
        ' items.
        intRow = FindRowForItemInGrid(ItemPointer)
        intRow -= 1
        If intRow < 0 Then
            intRow = 0
        End If

        ItemPointer = CInt(grdItems.GetCellValue(14, intRow))
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub GoToNextItem()
        Dim intRow As Integer

        intRow = FindRowForItemInGrid(ItemPointer)
        intRow += 1
        ' Stepping past the last grid row stays on the last row.
        If intRow > grdItems.RowCount - 1 Then
            intRow -= 1
        End If

        ItemPointer = CInt(grdItems.GetCellValue(14, intRow))
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub GoToLastItem()
        ItemPointer = CurrentCO.LastValidItem
        LoadRequisition()
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' If the selected row's column 14 cannot be read or converted, the routine returns without
    ''' reloading.
    ''' </summary>
    Private Sub GoToSelectedItem()
        Try
            ItemPointer = CInt(grdItems.GetCellValue(14, grdItems.RowIndex))
        Catch ex As Exception
            Exit Sub
        End Try
        LoadRequisition()
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Refills the item fields, grdMain and grdItems from CurrentCO for ItemPointer, then reselects
    ''' the current item's row. _InitialLoad is True while this runs and is cleared at the end of a
    ''' full load.
    ''' </summary>
    Private Sub LoadRequisition()
        Dim i As Integer
        Dim j As Integer
        Dim aclLoader As Requisition.AccountClassLayout()
        Dim alLoader As Requisition.ItemAccountLayout()
        Dim intOldPointer As Integer

        _InitialLoad = True

        ClearScreen()

        ' The header reads like "Item 3 of 7". With no displayed items, the routine stops after
        ' clearing the screen.
        grpItem.Text = "Item " & CurrentCO.ItemSeqNumber(ItemPointer) & " of " & CurrentCO.ItemDisplayedCount

        If CurrentCO.ItemDisplayedCount = 0 Then
            Exit Sub
        End If

        txtItem.Text = CurrentCO.ItemNumber(ItemPointer)
        cboPrint.SelectedValue = CurrentCO.ItemPrint(ItemPointer)
        If CurrentCO.ItemDiscountFlag(ItemPointer).Trim = "" Then 'This code is to fix PO and Contracts that have discounts entered which did not enter the discount flag in converted databases. 
            Try
                ' Fills a blank discount flag and writes it back into CurrentCO. A header discount
                ' of zero gives "N". Otherwise the flag is "G" and the header discount is copied
                ' into the item's percent, and any exception here also gives "N".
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
        ' Split, quantity, costs, tax, stock number, asset and discount fields are filled only for
        ' print flags "Y" or "S"; for other flags they are not set here.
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

        ' Load the acctline grid array 
        i = 0
        ' Each account class adds one grdMain row. Column 1 gets the account formatted through
        ' internalAcctControl, columns 4 and 5 get the class amount and percent, and columns 2 and
        ' 3 start at "0.00". UBound on an empty array throws, which leaves the grid with no rows.
        aclLoader = CurrentCO.AccountClassInfo
        Try
            j = UBound(aclLoader)
            For i = 0 To j
                grdMain.AddRow()
                internalAcctControl.ClipText = aclLoader(i).AccountClass
                grdMain.SetCellValue(1, i, internalAcctControl.FormattedText)
                grdMain.SetCellValue(4, i, aclLoader(i).Amount)
                grdMain.SetCellValue(5, i, aclLoader(i).Percent)
                grdMain.SetCellValue(2, i, "0.00")
                grdMain.SetCellValue(3, i, "0.00")
            Next i
        Catch ex As Exception
            ' Ignore, nothing to process
        End Try

        If CurrentCO.ItemSplit(ItemPointer) = "SD" Or CurrentCO.ItemSplit(ItemPointer) = "SP" Then
            ' Load in itemized distributions/percentages
            i = 0
            alLoader = CurrentCO.ItemAccountLineAmounts(ItemPointer)

            Try
                j = UBound(alLoader)
                For i = 0 To j
                    ' AcctLine is 1-based, so account line "2" fills row 1. An exception stops the
                    ' loading of any remaining lines.
                    grdMain.SetCellValue(2, CInt(alLoader(i).AcctLine) - 1, alLoader(i).Amount)
                    grdMain.SetCellValue(3, CInt(alLoader(i).AcctLine) - 1, alLoader(i).Percent)
                Next i
            Catch ex As Exception
                ' Ignore, nothing to process
            End Try
        End If

        Try

            With CurrentCO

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

            ' Show all items in the items array
            With grdItems
                Dim intItemPointer As Integer
                ' monBox is never shown on the form; it only formats numbers into grid text, and
                ' its precision is switched per column before each ClipText assignment.
                Dim monBox As TELTANORMoneyTextBoxControl
                monBox = New TELTANORMoneyTextBoxControl
                monBox.AllowNegativeNumbers = False
                monBox.DisplayCommas = True
                monBox.DisplayDollarSign = False
                monBox.DisplayZeroWhenEmpty = True
                monBox.MoneyPrecision = 4
                Dim intRow As Integer
                intRow = -1
                For intItemPointer = 0 To CurrentCO.ItemCount - 1
                    ' Items with status "D", or whose CurrentCO default-indexed value is True, get
                    ' no row. intRow therefore counts only the added rows, and column 14 keeps the
                    ' real item index.
                    If CurrentCO.ItemStatus(intItemPointer) <> "D" AndAlso CurrentCO(intItemPointer) = False Then
                        .AddRow()
                        intRow = intRow + 1
                        .SetCellValue(0, intRow, CurrentCO.ItemNumber(intItemPointer))
                        ' Column 1 shows "Y" when DeleteFlags marks the item for deletion.
                        If DeleteFlags(intItemPointer).Delete = True Then
                            .SetCellValue(1, intRow, "Y")
                        Else
                            .SetCellValue(1, intRow, "")
                        End If
                        .SetCellValue(2, intRow, CurrentCO.ItemPrint(intItemPointer))
                        .SetCellValue(3, intRow, CurrentCO.ItemSplit(intItemPointer))
                        ' Quantity is shown with 0 decimals for the "MPE" server data type and 2
                        ' decimals otherwise.
                        If _MySocketProxy.ServerDataType.Trim = "MPE" Then
                            monBox.MoneyPrecision = 0
                        Else
                            monBox.MoneyPrecision = 2
                        End If
                        monBox.ClipText = CurrentCO.ItemQuantity(intItemPointer)
                        .SetCellValue(4, intRow, monBox.Text)
                        .SetCellValue(5, intRow, CurrentCO.ItemUnit(intItemPointer))
                        monBox.MoneyPrecision = 4
                        monBox.ClipText = CurrentCO.ItemUnitCost(intItemPointer)
                        .SetCellValue(6, intRow, monBox.Text)
                        monBox.MoneyPrecision = 2
                        monBox.ClipText = CurrentCO.ItemTotalCost(intItemPointer)
                        .SetCellValue(7, intRow, monBox.Text)
                        .SetCellValue(8, intRow, CurrentCO.ItemTax(intItemPointer))
                        .SetCellValue(9, intRow, CurrentCO.ItemStockNumber(intItemPointer))
                        .SetCellValue(10, intRow, CurrentCO.ItemAsset(intItemPointer))
                        ' The discount flag, percent and amount columns (11 to 13) are filled only
                        ' when the server data type is not "MPE".
                        If _MySocketProxy.ServerDataType.Trim <> "MPE" Then
                            .SetCellValue(11, intRow, CurrentCO.ItemDiscountFlag(intItemPointer))
                            monBox.MoneyPrecision = 4
                            monBox.ClipText = CurrentCO.ItemDiscountPercent(intItemPointer)
                            .SetCellValue(12, intRow, monBox.Text)
                            monBox.MoneyPrecision = 2
                            monBox.ClipText = CurrentCO.ItemDiscountAmount(intItemPointer)
                            .SetCellValue(13, intRow, monBox.Text)
                        End If


                        .SetCellValue(14, intRow, intItemPointer)
                    End If
                Next intItemPointer
            End With

            ' Reselects the row of the current item after the grid is rebuilt. An item that is not
            ' found maps to row 0.
            intOldPointer = FindRowForItemInGrid(ItemPointer)

            grdItems.GoToRow(intOldPointer)

        Catch ex As Exception

        End Try

        _InitialLoad = False

    End Sub

    ''' <summary>
    ''' Scans column 14 for the item index and returns the matching row. An index that is not found,
    ''' or any error while reading a cell, returns 0, so callers fall back to the first row.
    ''' </summary>
    Private Function FindRowForItemInGrid(ByVal ItemPointer As Integer) As Integer
        Dim intCount As Integer

        With grdItems
            Try
                For intCount = 0 To CurrentCO.ItemDisplayedCount
                    If CInt(.GetCellValue(14, intCount)) = ItemPointer Then
                        Return intCount
                    End If
                Next intCount
            Catch ex As Exception
                Return 0
            End Try
        End With
        Return 0
    End Function

#End Region

End Class
