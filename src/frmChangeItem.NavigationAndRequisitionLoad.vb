' Drives the item-by-item view of a change order on this form. Each navigation routine picks an
' index into CurrentCO's item list and stores it in ItemPointer, then calls LoadRequisition and
' EnableDisableFields in that order. LoadRequisition clears the screen through ClearScreen, fills
' the item fields, the account grid and the status labels, and rebuilds the items grid, whose
' column 13 holds each row's underlying item index. FindRowForItemInGrid maps an item index back
' to a grid row through that column, and previous and next stepping rely on that mapping. A
' separate routine word-wraps the description text into the shared _strHoldArray.
Imports TELTANORSystem.GUI.Controls
Imports QSSNETPOReqLookup
Partial Public Class frmChangeItem
    Inherits System.Windows.Forms.Form

#Region "Arrays"
#End Region

    ''' <summary>
    ''' Word-wraps txtDesc into rows no longer than the description length from USERSEC_PODESLEN and
    ''' stores them in _strHoldArray. A CR ends a row, LF is ignored, and an overlong row breaks at
    ''' its last blank, with the remainder carried into the next row.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayQDBI()

        Dim strHolder As String = txtDesc.Text
        Dim intHoldArraySize As Integer = 0
        Dim intCounter As Integer
        Dim intHoldLength As Integer = 0
        Dim intTempSpaceLoc As Integer
        Dim strHolder2 As String = ""
        Dim strHoldCharacters As String = ""
        Dim strSpaceHold As String = ""
        Dim blnFinishRow As Boolean = False

        ' The array is reset to one empty entry, so empty text still leaves a single "" element,
        ' and rows are written from index 0 on.
        ReDim _strHoldArray(0)
        _strHoldArray(0) = ""

        Dim intDescLength As Integer = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength

        For intCounter = 1 To Len(strHolder)

            ' ******* Load each character at a time to see what kind of text editing we have to do.
            strHolder2 = Mid(strHolder, intCounter, 1)

            ' ******* Deal with the enter key (forces a new paragraph).
            If strHolder2 = vbCr Then
                ' ******* Here we have to deal with an enter key. Consider it an end of row marker, unless it is
                '         at the end of the line.
                If Len(strHolder) - intCounter > 1 Then
                    ' ******* Next char is not end of line, so we treat it like an end of row.
                    blnFinishRow = True
                End If
            ElseIf strHolder2 = vbLf Then
                ' ******* Do nothing.
            Else
                ' ******* Load character to holding string.
                strHoldCharacters = strHoldCharacters & strHolder2
                ' Only characters other than CR and LF count toward the row length, so a CR-LF
                ' pair adds nothing to it.
                intHoldLength += 1
            End If

            strSpaceHold = ""

            ' Example with a limit of 10 and text "hello world foo": at the 11th character the
            ' holder is "hello world". The last blank is at 6, so the row stored is "hello " and
            ' "world" (5 characters) carries over. The text ends with "world foo" as the last row.
            If intHoldLength > intDescLength Then

                intTempSpaceLoc = InStrRev(strHoldCharacters, " ")

                ' With no blank, for example "abcdefghijk" and a limit of 10, the row becomes
                ' "abcdefghij" and the 11th character "k" starts the next row.
                If intTempSpaceLoc = 0 Then

                    ' ******* No blanks found, need to break word at max length.
                    strSpaceHold = Mid(strHoldCharacters, intDescLength + 1, 1)
                    strHoldCharacters = Mid(strHoldCharacters, 1, intDescLength)
                    blnFinishRow = True

                Else
                    ' ******* Blanks were found. Break at last blank space found.
                    strSpaceHold = Mid(strHoldCharacters, intTempSpaceLoc + 1, (intDescLength + 1 - intTempSpaceLoc))
                    ' The row keeps its trailing blank. When the overflowing character is itself
                    ' the blank, the carry length works out to 0, so nothing carries over.
                    strHoldCharacters = Mid(strHoldCharacters, 1, Math.Min(intTempSpaceLoc, intDescLength))
                    blnFinishRow = True

                End If

            End If
            ' ******* End of line length check.

            ' ******* Finished row, need to insert in holding array, then clear holding string.
            If blnFinishRow Then
                ' A CR on an empty holder still stores "", so blank lines between paragraphs
                ' survive as empty rows.
                ReDim Preserve _strHoldArray(intHoldArraySize)
                _strHoldArray(intHoldArraySize) = strHoldCharacters
                intHoldArraySize += 1
                intHoldLength = 0
                blnFinishRow = False
                strHoldCharacters = ""
            End If

            ' A carry that is only blanks is dropped, and the new row starts at length 0.
            If strSpaceHold.Trim <> "" Then
                strHoldCharacters = strSpaceHold
                intHoldLength = Len(strSpaceHold)
            End If

        Next intCounter

        ' ******* Catch last line.
        If strHoldCharacters.Trim <> "" Then
            ' The final partial row is kept only if it is not blank, so trailing spaces or a
            ' closing CR-LF add no row.
            ReDim Preserve _strHoldArray(intHoldArraySize)
            _strHoldArray(intHoldArraySize) = strHoldCharacters
            intHoldArraySize += 1
        End If
    End Sub

    ''' <summary>
    ''' First and last jump directly through CurrentCO's valid-item markers rather than through the
    ''' grid.
    ''' </summary>
    Private Sub GoToFirstItem()
        ItemPointer = CurrentCO.FirstValidItem
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub GoToPreviousItem()
        ' Example: if the current item sits on grid row 3, the previous row is 2; on row 0 it
        ' stays 0. Because FindRowForItemInGrid returns 0 when the item is not listed, stepping
        ' from such an item lands on row 0.
        Dim iHoldPointer As Integer = FindRowForItemInGrid(ItemPointer)
        iHoldPointer -= 1
        If iHoldPointer < 0 Then
            iHoldPointer = 0
        End If

        ItemPointer = CInt(grdItems.GetCellValue(13, iHoldPointer))
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub GoToNextItem()
        Dim iHoldPointer As Integer = FindRowForItemInGrid(ItemPointer)

        iHoldPointer += 1
        ' On the last row the step is undone, so the same item is read back and simply reloaded.
        If iHoldPointer > grdItems.RowCount - 1 Then
            iHoldPointer -= 1
        End If
        ItemPointer = CInt(grdItems.GetCellValue(13, iHoldPointer))
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub GoToLastItem()
        ItemPointer = CurrentCO.LastValidItem
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub GoToSelectedItem()
        Try
            ' Reads the item index under the grid's current row. If the read fails, ItemPointer
            ' and the screen are left unchanged.
            ItemPointer = CInt(grdItems.GetCellValue(13, grdItems.RowIndex))
        Catch ex As Exception
            Exit Sub
        End Try
        LoadRequisition()
        EnableDisableFields()
    End Sub

    Private Sub LoadRequisition()

        ' _InitialLoad stays True for the whole load and is reset on both exit paths.
        _InitialLoad = True
        Dim intArrayCounter As Integer
        ClearScreen()
        ' The caption uses the item's sequence number from CurrentCO, not its grid row, and is
        ' built before the zero-count check.
        grpItem.Text = "Item " & CurrentCO.ItemSeqNumber(ItemPointer) & " of " & CurrentCO.ItemDisplayedCount

        ' With no displayed items, the screen is left cleared and both grids stay empty.
        If CurrentCO.ItemDisplayedCount = 0 Then
            _InitialLoad = False
            Exit Sub
        End If

        With Me
            .txtItem.Text = CurrentCO.ItemNumber(ItemPointer)
            .cboPrint.SelectedValue = CurrentCO.ItemPrint(ItemPointer)
            ' The discount number was stored,
            ' then the discount flag, percent, and amount have to be set if present
            If CurrentCO.ItemDiscountFlag(ItemPointer).Trim = "" Then
                ' This default is written back into CurrentCO. A blank flag becomes "N" when the
                ' order-level Discount is 0; otherwise it becomes "G" and the order's percent is
                ' copied to the item. Any exception reading the discount falls back to "N".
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

            .cboDiscountFlag.SelectedValue = CurrentCO.ItemDiscountFlag(ItemPointer)

            ' Detail fields load only for print values "Y" or "S"; other items keep the empty
            ' values ClearScreen left.
            If CurrentCO.ItemPrint(ItemPointer) = "Y" Or CurrentCO.ItemPrint(ItemPointer) = "S" Then
                .cboSplit.SelectedValue = CurrentCO.ItemSplit(ItemPointer)
                .txtQuantity.ClipText = CurrentCO.ItemQuantity(ItemPointer)
                .txtUnit.Text = CurrentCO.ItemUnit(ItemPointer)
                .txtUnitCost.ClipText = CurrentCO.ItemUnitCost(ItemPointer)
                .txtTotalCost.ClipText = CurrentCO.ItemTotalCost(ItemPointer)
                .cboTax.SelectedValue = CurrentCO.ItemTax(ItemPointer)
                .txtStockNum.Text = CurrentCO.ItemStockNumber(ItemPointer)
                .cboFA.SelectedValue = CurrentCO.ItemAsset(ItemPointer)
                .txtDiscountPercent.ClipText = CurrentCO.ItemDiscountPercent(ItemPointer)
                .txtDiscountAmount.ClipText = CurrentCO.ItemDiscountAmount(ItemPointer)
            End If

            ' *****************  Items grid (right side of tab).
            .txtDesc.Text = CurrentCO.ItemDescription(ItemPointer)

            .txtSubTax.Text = CurrentCO.ItemSubjectToTax
            .txtRate.Text = CurrentCO.ItemRate
            .txtSubTotal.Text = CurrentCO.ItemSubTotal
            .txtTotalTax.Text = CurrentCO.ItemTaxTotal
            .txtGrandTotal.Text = CurrentCO.ItemGrandTotal

            intArrayCounter = 0

            Dim arrAccountInfo As Requisition.AccountClassLayout()
            arrAccountInfo = CurrentCO.AccountClassInfo

            Try
                ' Builds one account row per account class. The account text passes through
                ' internalAcctControl to get its display format. Columns 2 and 3 start at "0.00"
                ' and are overwritten below only for split items. An exception, for example from a
                ' null array, silently ends the loop.
                For intArrayCounter = 0 To UBound(arrAccountInfo)
                    grdMain.AddRow()
                    internalAcctControl.ClipText = arrAccountInfo(intArrayCounter).AccountClass
                    grdMain.SetCellValue(1, intArrayCounter, internalAcctControl.FormattedText)
                    grdMain.SetCellValue(4, intArrayCounter, arrAccountInfo(intArrayCounter).Amount)
                    grdMain.SetCellValue(5, intArrayCounter, arrAccountInfo(intArrayCounter).Percent)
                    grdMain.SetCellValue(2, intArrayCounter, "0.00")
                    grdMain.SetCellValue(3, intArrayCounter, "0.00")
                Next intArrayCounter
            Catch ex As Exception
            End Try

            ' The item's own line amounts fill columns 2 and 3 at row AcctLine minus 1, so
            ' AcctLine "3" lands on row index 2. Lines that do not match a row are skipped by the
            ' swallowed exception.
            If CurrentCO.ItemSplit(ItemPointer) = "SD" OrElse CurrentCO.ItemSplit(ItemPointer) = "SP" OrElse IsNumeric(.cboSplit.SelectedValue.ToString) Then
                intArrayCounter = 0

                Dim arrItemAccountInfo As Requisition.ItemAccountLayout()
                arrItemAccountInfo = CurrentCO.ItemAccountLineAmounts(ItemPointer)

                Try
                    For intArrayCounter = 0 To UBound(arrItemAccountInfo)
                        grdMain.SetCellValue(2, CInt(arrItemAccountInfo(intArrayCounter).AcctLine) - 1, arrItemAccountInfo(intArrayCounter).Amount)
                        grdMain.SetCellValue(3, CInt(arrItemAccountInfo(intArrayCounter).AcctLine) - 1, arrItemAccountInfo(intArrayCounter).Percent)
                    Next intArrayCounter
                Catch ex As Exception
                End Try
            End If
            '***************************************************************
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
                With grdItems
                    Dim icounter As Integer = 0
                    ' One formatting control is reused for every money cell. Its precision is set
                    ' before each ClipText because the precision differs by column.
                    Dim txtTmp As New TELTANORMoneyTextBoxControl
                    With txtTmp
                        .AllowNegativeNumbers = False
                        .DisplayCommas = True
                        .DisplayDollarSign = False
                        .DisplayZeroWhenEmpty = True
                        .MoneyPrecision = 4
                    End With
                    Dim iDisplayedItemCounter As Integer = -1
                    For icounter = 0 To CurrentCO.ItemCount - 1
                        ' Deleted items (status "D") and items for which CurrentCO's default
                        ' indexer is True get no row. iDisplayedItemCounter therefore tracks grid
                        ' rows separately from item indexes.
                        If CurrentCO.ItemStatus(icounter) <> "D" AndAlso CurrentCO(icounter) = False Then

                            .AddRow()
                            iDisplayedItemCounter += 1
                            .SetCellValue(0, iDisplayedItemCounter, CurrentCO.ItemNumber(icounter))
                            .SetCellValue(1, iDisplayedItemCounter, CurrentCO.ItemPrint(icounter))
                            .SetCellValue(2, iDisplayedItemCounter, CurrentCO.ItemSplit(icounter))
                            ' Quantity shows whole numbers when the server data type is "MPE" and
                            ' two decimals otherwise.
                            If _MySocketProxy.ServerDataType.Trim = "MPE" Then
                                txtTmp.MoneyPrecision = 0
                            Else
                                txtTmp.MoneyPrecision = 2
                            End If
                            txtTmp.ClipText = CurrentCO.ItemQuantity(icounter)
                            .SetCellValue(3, iDisplayedItemCounter, txtTmp.Text)
                            .SetCellValue(4, iDisplayedItemCounter, CurrentCO.ItemUnit(icounter))
                            txtTmp.MoneyPrecision = 4
                            txtTmp.ClipText = CurrentCO.ItemUnitCost(icounter)
                            .SetCellValue(5, iDisplayedItemCounter, txtTmp.Text)
                            txtTmp.MoneyPrecision = 2
                            txtTmp.ClipText = CurrentCO.ItemTotalCost(icounter)
                            .SetCellValue(6, iDisplayedItemCounter, txtTmp.Text)
                            .SetCellValue(7, iDisplayedItemCounter, CurrentCO.ItemTax(icounter))
                            .SetCellValue(8, iDisplayedItemCounter, CurrentCO.ItemStockNumber(icounter))
                            .SetCellValue(9, iDisplayedItemCounter, CurrentCO.ItemAsset(icounter))
                            ' The discount columns 10 to 12 are filled only for servers other than
                            ' "MPE".
                            If _MySocketProxy.ServerDataType.Trim <> "MPE" Then
                                .SetCellValue(10, iDisplayedItemCounter, CurrentCO.ItemDiscountFlag(icounter))
                                txtTmp.MoneyPrecision = 4
                                txtTmp.ClipText = CurrentCO.ItemDiscountPercent(icounter)
                                .SetCellValue(11, iDisplayedItemCounter, txtTmp.Text)
                                txtTmp.MoneyPrecision = 2
                                txtTmp.ClipText = CurrentCO.ItemDiscountAmount(icounter)
                                .SetCellValue(12, iDisplayedItemCounter, txtTmp.Text)
                            End If
                            ' Column 13 stores the item index that every navigation routine reads
                            ' back. Example: with items 0 to 4 and item 1 deleted, rows 0 to 3
                            ' hold 0, 2, 3 and 4.
                            .SetCellValue(13, iDisplayedItemCounter, icounter)

                        End If
                    Next icounter
                End With
                ' Moves the grid's selection to the loaded item. If the item is not found, this
                ' falls back to row 0.
                Dim iItemRow As Integer = FindRowForItemInGrid(ItemPointer)
                grdItems.GoToRow(iItemRow)
            Catch ex As Exception
            End Try
        End With
        _InitialLoad = False
    End Sub

    ''' <summary>
    ''' Scans column 13 for the given item index and returns the first matching row.
    ''' </summary>
    Private Function FindRowForItemInGrid(ByVal ItemPointer As Integer) As Integer
        With grdItems
            Dim intCounter As Integer = 0
            Try
                For intCounter = 0 To CurrentCO.ItemDisplayedCount
                    If CInt(.GetCellValue(13, intCounter)) = ItemPointer Then
                        Return intCounter
                    End If
                Next intCounter
            Catch ex As Exception
                ' Any failed cell read or conversion ends the scan and returns row 0.
                Return 0
            End Try
        End With
        Return 0
    End Function

    Private Sub ClearScreen()

        ' Controls are matched by exact type, so a subclass of one of these control types is not
        ' reset.
        For Each myControl As Control In grpItem.Controls
            If myControl.GetType Is GetType(TELTANORCheckBox) Then
                CType(myControl, TELTANORCheckBox).Checked = False
            ElseIf myControl.GetType Is GetType(TELTANORComboBox) Then
                Try
                    ' Combos go back to their first entry; a combo with no entries raises an
                    ' error, which is ignored.
                    CType(myControl, TELTANORComboBox).SelectedIndex = 0
                Catch ex As Exception
                End Try
            ElseIf myControl.GetType Is GetType(TELTANORDateTimePicker2) Then
                CType(myControl, TELTANORDateTimePicker2).ClearDate()
            ElseIf myControl.GetType Is GetType(TELTANORTextBox) Then
                CType(myControl, TELTANORTextBox).Clear()
            ElseIf myControl.GetType Is GetType(MaskedTextBox) Then
                CType(myControl, MaskedTextBox).Clear()
            ElseIf myControl.GetType Is GetType(TELTANORMoneyTextBoxControl) Then
                CType(myControl, TELTANORMoneyTextBoxControl).Clear()
            End If
        Next

        ' The totals fields and both grids are cleared explicitly. Emptying the grids lets
        ' LoadRequisition's AddRow calls start again at row 0.
        With Me
            .txtSubTax.Clear()
            .txtRate.Clear()
            .txtSubTotal.Clear()
            .txtTotalTax.Clear()
            .txtGrandTotal.Clear()
            .txtUnit.Text = ""
            .grdMain.ClearGrid()
            .grdItems.ClearGrid()
        End With


    End Sub

End Class
