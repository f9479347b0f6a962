' Validates and commits the requisition item being edited on this form into CurrentReq, wraps its
' description into fixed-width lines, and moves between items. CommitData ends grid edits and
' calls VerifyData first, because VerifyData can write a balancing amount into grdMain. It then
' copies the field values into CurrentReq at ItemPointer and turns the account grid into per-row
' amount or percentage arrays, chosen by the split code. Finally it rebuilds the accounts and
' reloads the form. The description loaders refill the shared _strHoldArray, which CommitData
' passes to UpdateItemDescritpion, so the array holds whatever the last loader produced. The
' navigation methods set ItemPointer, either from CurrentReq or from column 15 of grdItems, and
' then call LoadRequisition.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.GUI.Controls

Partial Public Class frmRQItem
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns False when VerifyData fails or when any exception is raised in the body, such as an
    ''' empty combo selection or a non-numeric total. Values already written to CurrentReq before
    ''' the failure stay written.
    ''' </summary>
    Private Function CommitData(Optional SkipReload As Boolean = False) As Boolean

        Try
            ' Ending edits pushes any cell still being typed into the grid values, so VerifyData
            ' and the copy loops below read what the user entered.
            grdItems.EndEdit()
            grdMain.EndEdit()

            ' This must run before the grid is copied, because VerifyData may fill the last empty
            ' amount row with the remainder of the total.
            If VerifyData() = False Then
                Return False
            End If

            CurrentReq.ItemDiscountFlag(ItemPointer) = cboDiscountFlag.SelectedValue.ToString
            CurrentReq.ItemDiscountPercent(ItemPointer) = txtDiscountPercent.Text
            CurrentReq.ItemDiscountAmount(ItemPointer) = txtDiscountAmount.Text


            'save chart values for this item
            CurrentReq.ItemPrint(ItemPointer) = cboPrint.SelectedValue.ToString
            CurrentReq.ItemSplit(ItemPointer) = cboSplit.SelectedValue.ToString
            CurrentReq.ItemQuantity(ItemPointer) = txtQuantity.Text
            CurrentReq.ItemUnit(ItemPointer) = txtUnit.Text
            CurrentReq.ItemUnitCost(ItemPointer) = txtUnitCost.Text
            CurrentReq.ItemTax(ItemPointer) = cboTax.SelectedValue.ToString
            CurrentReq.ItemStockNumber(ItemPointer) = txtStockNum.Text
            CurrentReq.ItemAsset(ItemPointer) = cboFA.SelectedValue.ToString

            'save description to object
            Call CurrentReq.UpdateItemDescritpion(ItemPointer, _strHoldArray)

            ' A split of "SD", or a numeric split (a chart number), takes amounts from column 2. A
            ' numeric split also reaches the single-row block further down, which calls
            ' ItemMoveSDAmounts a second time for this item.
            If cboSplit.SelectedValue.ToString = "SD" OrElse IsNumeric(cboSplit.SelectedValue.ToString) = True Then
                'copy the grid there is a base conditional check
                If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems = True Then
                    Dim lCounter As Int32 = 0
                    Dim dblSaveSDAmounts() As Double = Nothing
                    Dim dblSaveArrayForTax() As Double = Nothing
                    Dim dblUseTotal As Double
                    Dim dblUseTax As Double

                    ' If the total is not numeric, CDbl throws and the outer Catch makes
                    ' CommitData return False.
                    dblUseTotal = CDbl(txtTotalCost.Text)

                    dblUseTax = 0
                    'get the tax
                    If cboTax.SelectedValue.ToString = "Y" Then
                        ' Tax is the total times the rate over 100, rounded to cents. For example,
                        ' a total of 100.00 at a rate of 6.5 gives 6.50.
                        dblUseTax = dblUseTax + Math.Round(dblUseTotal * (CDbl(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                    End If

                    Dim decBaseTotal As Decimal
                    ' The base total is the total plus tax, for example 106.50. Grid amounts are
                    ' shares of this figure.
                    decBaseTotal = Math.Round(CDec(dblUseTotal + dblUseTax), 2, MidpointRounding.AwayFromZero)

                    ' Each row's amount is taken as a share of the base total and gets the same
                    ' share of the tax, and the net is stored. For example, 53.25 of 106.50 is
                    ' 50.0000%, which gives tax 3.25 and a net of 50.00.
                    For lCounter = 0 To grdMain.RowCount - 1

                        ' The arrays grow one slot per row, so they end with RowCount elements.
                        ' With no rows they stay Nothing.
                        ReDim Preserve dblSaveSDAmounts(lCounter)
                        ReDim Preserve dblSaveArrayForTax(lCounter)

                        ' A cell that is empty or cannot be converted counts as 0.
                        Try
                            dblSaveSDAmounts(lCounter) = grdMain.GetCellValue(2, lCounter)
                        Catch ex As Exception
                            dblSaveSDAmounts(lCounter) = 0
                        End Try


                        Dim decItemPercentToSet As Decimal = 0
                        Dim decItemAmountToSet As Decimal = CDec(dblSaveSDAmounts(lCounter))

                        ' This guard avoids dividing by a zero base total. A zero row gets 0% and
                        ' therefore no tax.
                        If decItemAmountToSet <> 0 AndAlso decBaseTotal <> 0 Then
                            decItemPercentToSet = Math.Round(((decItemAmountToSet / decBaseTotal) * 100), 4, MidpointRounding.AwayFromZero)

                        End If

                        Dim dblTax As Double = 0
                        dblTax = Math.Round(decItemPercentToSet / 100 * dblUseTax, 2, MidpointRounding.AwayFromZero)

                        'Now set values
                        Dim dblFinalAmount As Double = Math.Round(decItemAmountToSet - dblTax, 2, MidpointRounding.AwayFromZero)

                        dblSaveSDAmounts(lCounter) = dblFinalAmount
                        dblSaveArrayForTax(lCounter) = dblTax
                    Next

                    ' Both arrays are indexed by grid row: the net amounts and the tax portion for
                    ' each account.
                    Call CurrentReq.ItemMoveSDAmounts(ItemPointer, dblSaveSDAmounts, dblSaveArrayForTax)
                Else
                    'copy the grid the old way
                    Dim lCounter As Int32 = 0
                    Dim dblSaveSDAmounts() As Double = Nothing

                    For lCounter = 0 To grdMain.RowCount - 1
                        ReDim Preserve dblSaveSDAmounts(lCounter)
                        Try
                            dblSaveSDAmounts(lCounter) = grdMain.GetCellValue(2, lCounter)
                        Catch ex As Exception
                            dblSaveSDAmounts(lCounter) = 0
                        End Try
                    Next

                    ' Without base-tax display, raw amounts are stored and no tax array is passed.
                    Call CurrentReq.ItemMoveSDAmounts(ItemPointer, dblSaveSDAmounts, Nothing)
                End If
            End If

            ' An "SP" split stores percentages from column 3 instead of amounts.
            If cboSplit.SelectedValue.ToString = "SP" Then
                'copy the grid
                Dim lCounter As Int32 = 0
                Dim dblSaveSPAmounts() As Double = Nothing

                For lCounter = 0 To grdMain.RowCount - 1
                    ReDim Preserve dblSaveSPAmounts(lCounter)
                    Try
                        dblSaveSPAmounts(lCounter) = grdMain.GetCellValue(3, lCounter)
                    Catch ex As Exception
                        dblSaveSPAmounts(lCounter) = 0
                    End Try
                Next

                Call CurrentReq.ItemMoveSPAmounts(ItemPointer, dblSaveSPAmounts)
            End If

            ' Under Option Strict Off a numeric split value converts to an integer. Codes like
            ' "SD", "SP" or "CP" throw, the exception is swallowed, and 0 is left, which skips the
            ' block below.
            Dim intChartToPost As Int32 = 0
            Try
                intChartToPost = cboSplit.SelectedValue
            Catch ex As Exception
            End Try

            ' A numeric split N puts the whole item total in row N-1 and zero in every other row.
            ' For example, split "2" with three rows gives {0, total, 0}. If N is larger than the
            ' row count, every row gets 0.
            If intChartToPost <> 0 Then
                'copy the grid
                Dim lCounter As Int32 = 0
                Dim dblSaveSDAmounts() As Double = Nothing

                For lCounter = 0 To grdMain.RowCount - 1
                    ReDim Preserve dblSaveSDAmounts(lCounter)
                    If lCounter = intChartToPost - 1 Then
                        'write the amount
                        If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems = True Then
                            'add tax
                            Dim dblUseTax As Double = 0
                            Dim dblUseTotal As Double = CDbl(txtTotalCost.Text)

                            'get the tax
                            If cboTax.SelectedValue.ToString = "Y" Then
                                dblUseTax = dblUseTax + Math.Round(dblUseTotal * (CDbl(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                            End If

                            ' With base-tax display the chosen row receives the total plus tax,
                            ' for example 100.00 + 6.50 = 106.50.
                            Dim dblBaseTotal As Double = Math.Round(dblUseTax + dblUseTotal, 2, MidpointRounding.AwayFromZero)

                            dblSaveSDAmounts(lCounter) = dblBaseTotal

                        Else
                            dblSaveSDAmounts(lCounter) = CDbl(txtTotalCost.Text)
                        End If

                    Else
                        dblSaveSDAmounts(lCounter) = 0
                    End If
                Next

                Call CurrentReq.ItemMoveSDAmounts(ItemPointer, dblSaveSDAmounts, Nothing)
            End If

            'Call after commit to set the converted values
            Call CurrentReq.ItemsRebuildAcctsAfterCommit(ItemPointer)
            ' "N" clears the not-committed marker for this item. It is set only after its amounts
            ' have been moved and its accounts rebuilt.
            CurrentReq.SetAddedItemNotCommited(ItemPointer) = "N"

            If SkipReload = False Then
                ' SkipReload lets a caller commit without the form being refreshed from
                ' CurrentReq.
                Call LoadRequisition()
            End If

            ' The global flag is only reached on the success path, after every step above has
            ' completed.
            modGlobal.booItemWasCommitted = True

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Checks the rules in order, shows a message for the first one that fails, and returns False.
    ''' It is not read-only: for amount splits it may write the remainder into the last grid row.
    ''' </summary>
    Private Function VerifyData() As Boolean
        ' A description is required only when the item field reads "1".
        If txtItem.Text.Trim = "1" Then
            If txtDesc.Text.Trim = "" Then
                MsgBox("A description must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Return False
            End If
        End If

        If IsNothing(cboSplit.SelectedValue) = True Then
            MsgBox("A valid Split must be selected.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Return False
        End If

        ' With fewer than two accounts, only the CP split is accepted.
        If CurrentReq.ItemNumberOfAccounts < 2 Then
            If cboSplit.SelectedValue.ToString <> "CP" Then
                MsgBox("The split must be CP (calculate percentage) if you have one account.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Return False
            End If
        End If

        ' Sums each row's amount rounded to cents. Zero rows add nothing, except that a zero in
        ' the last row triggers the remainder fill.
        If cboSplit.SelectedValue.ToString = "SD" OrElse IsNumeric(cboSplit.SelectedValue.ToString) = True Then
            'check the total item amounts
            Dim lCounter As Int32 = 0
            Dim decFinalTotal As Decimal = 0
            Dim decAmount As Decimal = 0

            For lCounter = 0 To grdMain.RowCount - 1

                Try
                    'check the account number
                    Try
                        decAmount = grdMain.GetCellValue(2, (lCounter))
                    Catch ex As Exception
                        decAmount = 0
                    End Try

                    ' Example: with a total of 100.00 and rows 33.33, 33.33 and blank, the last
                    ' row is set to 33.34. With base tax at 6.5%, the target becomes 106.50, so
                    ' rows 50, 50 and blank give 6.50. If the earlier rows already exceed the
                    ' target, the value written is negative and the totals then agree.
                    If decAmount = 0 Then
                        If lCounter = grdMain.RowCount - 1 Then
                            'Make sure to get the penny if we are using the penny display
                            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems = True Then
                                'Now again based on how tax works we need to add tax to this just to match what is displayed
                                Dim decTotalDisplayed As Decimal = CDec(txtTotalCost.Text)
                                Dim decTaxUse As Decimal = 0

                                If cboTax.SelectedValue.ToString = "Y" Then
                                    decTaxUse = decTaxUse + Math.Round(decTotalDisplayed * (CDec(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                                End If

                                Dim dblBaseTotal As Double
                                dblBaseTotal = CDbl(decTotalDisplayed + decTaxUse)

                                If CDbl(dblBaseTotal) <> CDbl(decFinalTotal) Then
                                    grdMain.SetCellValue(2, lCounter, Math.Round(dblBaseTotal - CDbl(decFinalTotal), 2, MidpointRounding.AwayFromZero))
                                    ' The value is read back from the grid so that the running
                                    ' total adds exactly what the cell now holds.
                                    Dim decFinalPenny As Decimal = Math.Round(CDec(grdMain.GetCellValue(2, lCounter)), 2, MidpointRounding.AwayFromZero)
                                    decFinalTotal = decFinalTotal + decFinalPenny
                                End If
                            Else
                                If CDbl(txtTotalCost.Text) <> CDbl(decFinalTotal) Then
                                    grdMain.SetCellValue(2, lCounter, Math.Round(CDbl(txtTotalCost.Text) - CDbl(decFinalTotal), 2, MidpointRounding.AwayFromZero))
                                    decFinalTotal = decFinalTotal + Math.Round(CDec(grdMain.GetCellValue(2, lCounter)), 2, MidpointRounding.AwayFromZero)
                                End If
                            End If
                        End If
                    Else
                        decFinalTotal = decFinalTotal + Math.Round(decAmount, 2, MidpointRounding.AwayFromZero)
                    End If

                Catch ex As Exception
                    ' An error on any row leaves the running total unchanged.
                    decFinalTotal = decFinalTotal + 0
                End Try
            Next

            ' The comparison is exact decimal equality with no tolerance. With base-tax display
            ' the target includes the tax, computed the same way CommitData computes it.
            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems = True Then
                'Now again based on how tax works we need to add tax to this just to match what is displayed
                Dim decTotalDisplayed As Decimal = 0
                ' A total that cannot be parsed is treated as 0, so any non-zero row sum fails the
                ' check.
                Try
                    decTotalDisplayed = CDec(txtTotalCost.Text)
                Catch ex As Exception
                End Try

                Dim decTaxUse As Decimal = 0
                Try
                    If cboTax.SelectedValue.ToString = "Y" Then
                        decTaxUse = decTaxUse + Math.Round(decTotalDisplayed * (CDec(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                    End If
                Catch ex As Exception
                End Try

                If decTotalDisplayed + decTaxUse <> decFinalTotal Then
                    MsgBox("The total Item Amounts plus tax are not equal the Total Cost.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Return False
                End If

            Else
                Dim decTotalDisplayed As Decimal = 0
                Try
                    decTotalDisplayed = CDec(txtTotalCost.Text)
                Catch ex As Exception
                End Try

                If decTotalDisplayed <> decFinalTotal Then
                    MsgBox("The total Item Amounts are not equal the Total Cost.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Return False
                End If
            End If
        End If

        ' Percentages must sum to exactly 100. Cells that cannot be read count as 0, so 33.33
        ' three times (99.99) is rejected.
        If cboSplit.SelectedValue.ToString = "SP" Then
            'check the total percentages
            Dim lCounter As Int32 = 0
            Dim decPercent As Decimal = 0

            For lCounter = 0 To grdMain.RowCount - 1

                Try
                    decPercent = decPercent + CDec(grdMain.GetCellValue(3, (lCounter)))
                Catch ex As Exception
                    decPercent = decPercent + 0
                End Try

            Next

            If decPercent <> 100 Then
                MsgBox("The total Item Percentages must be equal to 100%.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Return False

            End If
        End If

        ' Quantity, unit cost and discount each fall back to 0 when the text cannot be converted.
        Dim dblQuantity As Double = 0
        Try
            dblQuantity = CDbl(txtQuantity.Text)
        Catch ex As Exception
        End Try

        Dim dblUnitPrice As Double = 0
        Try
            dblUnitPrice = CDbl(txtUnitCost.Text)
        Catch ex As Exception
        End Try

        Dim dblItemDiscountAmount As Double = 0
        Try
            dblItemDiscountAmount = CDbl(txtDiscountAmount.Text)
        Catch ex As Exception
        End Try

        ' When quantity times unit cost is positive, the discount may be at most that product; for
        ' example, 2 × 10.00 allows up to 20.00. When the product is zero or negative, any
        ' positive discount is rejected. A negative discount passes both checks.
        If dblQuantity * dblUnitPrice > 0 Then
            'negative or invalid discount check
            If dblItemDiscountAmount > (dblQuantity * dblUnitPrice) Then
                MsgBox("The discount amount cannot be greater than the total amount of the item.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Return False
            End If
        ElseIf dblItemDiscountAmount > 0 Then
            MsgBox("A discount amount cannot be entered for an item with a negative total amount.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Resets the item fields, with the total shown as "0.00". Any exception stops the remaining
    ''' fields from being cleared, and the error is swallowed.
    ''' </summary>
    Private Sub ClearFieldsForDisplayLine()
        'clear out all the fields on the single item screen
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
    ''' Rebuilds _strHoldArray from txtDesc as lines of at most 36 characters, breaking at the last
    ''' space where there is one. A CR forces a new line and an LF is dropped.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayMPE()

        Dim str As String = txtDesc.Text

        Dim intCounter As Int32 = 0
        Dim I As Int32
        Dim LineLen As Int32 = 0
        Dim CommasLoc As Int32
        Dim [Char] As String = ""
        Dim Line As String = ""
        Dim ExtraString As String = ""
        Dim booCrLf As Boolean = False

        ReDim _strHoldArray(0)
        _strHoldArray(0) = ""

        For I = 1 To Len(str)
            [Char] = Mid(str, I, 1)

            ' A CR within the last two characters, such as a trailing CRLF, does not force a
            ' break; the leftover text is added after the loop.
            If [Char] = vbCr Then
                If Len(str) - I > 1 Then
                    booCrLf = True
                End If
            ElseIf [Char] = vbLf Then
                'nothing
            Else
                Line = Line & [Char]
                LineLen = LineLen + 1
            End If

            ExtraString = ""
            ' Once Line reaches 37 characters it is split. For example, if the last space is at
            ' position 30, Line keeps characters 1–30 and characters 31–37 carry over to start the
            ' next line with a length of 7.
            If LineLen > 36 Then
                CommasLoc = InStrRev(Line, " ")
                If CommasLoc = 0 OrElse CommasLoc > 36 Then
                    ' With no space in the first 36, the first 36 characters are kept and the 37th
                    ' starts the next line.
                    ExtraString = Mid(Line, 37, 1)
                    Line = Mid(Line, 1, 36)
                    booCrLf = True
                Else
                    ExtraString = Mid(Line, CommasLoc + 1, 37 - CommasLoc)
                    Line = Mid(Line, 1, CommasLoc)
                    booCrLf = True
                End If
            End If

            ' A CR with an empty Line still adds an entry, so consecutive line breaks produce
            ' blank lines in the array.
            If booCrLf = True Then
                ReDim Preserve _strHoldArray(intCounter)
                _strHoldArray(intCounter) = Line
                intCounter = intCounter + 1
                LineLen = 0
                booCrLf = False
                Line = ""
            End If

            ' Carried text starts the next line only if it is not blank, so a carried lone space
            ' is dropped.
            If ExtraString.Trim <> "" Then
                Line = ExtraString
                LineLen = Len(ExtraString)
            End If

        Next I

        ' The final partial line is kept unless it is blank. An empty description leaves the array
        ' as a single "" element.
        If Line.Trim <> "" Then
            ReDim Preserve _strHoldArray(intCounter)
            _strHoldArray(intCounter) = Line
            intCounter = intCounter + 1
        End If

    End Sub

    ''' <summary>
    ''' Uses the same wrapping as the 36-column version, but the width comes from
    ''' UserSecurityManager.USERSEC_PODESLEN.DescriptionLength.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayQDBI()

        Dim str As String = txtDesc.Text

        Dim intCounter As Int32 = 0
        Dim I As Int32
        Dim LineLen As Int32 = 0
        Dim CommasLoc As Int32
        Dim [Char] As String = ""
        Dim Line As String = ""
        Dim ExtraString As String = ""
        Dim booCrLf As Boolean = False

        ReDim _strHoldArray(0)
        _strHoldArray(0) = ""

        Dim intSystemLength As Int32 = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength

        For I = 1 To Len(str)
            [Char] = Mid(str, I, 1)

            If [Char] = vbCr Then
                If Len(str) - I > 1 Then
                    booCrLf = True
                End If
            ElseIf [Char] = vbLf Then
                'nothing
            Else
                Line = Line & [Char]
                LineLen = LineLen + 1
            End If

            ExtraString = ""
            If LineLen > intSystemLength Then
                CommasLoc = InStrRev(Line, " ")
                If CommasLoc = 0 OrElse CommasLoc > intSystemLength Then
                    ' With no usable space, exactly the configured width is kept and the next
                    ' character starts the new line.
                    ExtraString = Mid(Line, intSystemLength + 1, 1)
                    Line = Mid(Line, 1, intSystemLength)
                    booCrLf = True
                Else
                    ExtraString = Mid(Line, CommasLoc + 1, intSystemLength + 1 - CommasLoc)
                    Line = Mid(Line, 1, CommasLoc)
                    booCrLf = True
                End If
            End If

            If booCrLf = True Then
                ReDim Preserve _strHoldArray(intCounter)
                _strHoldArray(intCounter) = Line
                intCounter = intCounter + 1
                LineLen = 0
                booCrLf = False
                Line = ""
            End If

            If ExtraString.Trim <> "" Then
                Line = ExtraString
                LineLen = Len(ExtraString)
            End If

        Next I

        If Line.Trim <> "" Then
            ReDim Preserve _strHoldArray(intCounter)
            _strHoldArray(intCounter) = Line
            intCounter = intCounter + 1
        End If

    End Sub

#Region "Grid Selector"
    ''' <summary>
    ''' Jumps to the item that CurrentReq reports as first valid and redisplays it.
    ''' </summary>
    Private Sub GoToFirstItem()

        ItemPointer = CurrentReq.FirstValidItem
        LoadRequisition()

    End Sub

    ''' <summary>
    ''' Steps back one grid row, clamped at row 0, and reads the item pointer from column 15 of that
    ''' row.
    ''' </summary>
    Private Sub GoToPreviousItem()

        Dim lCurrentRow As Int32 = FindRowForItemInGrid(ItemPointer)
        lCurrentRow = lCurrentRow - 1
        If lCurrentRow < 0 Then
            lCurrentRow = 0
        End If

        ItemPointer = grdItems.GetCellValue(15, lCurrentRow)
        LoadRequisition()
    End Sub

    ''' <summary>
    ''' Steps forward one row. Past the last row it stays on the last row.
    ''' </summary>
    Private Sub GoToNextItem()

        Dim lCurrentRow As Int32 = FindRowForItemInGrid(ItemPointer)
        lCurrentRow = lCurrentRow + 1
        If lCurrentRow > grdItems.RowCount - 1 Then
            lCurrentRow = lCurrentRow - 1
        End If

        ItemPointer = grdItems.GetCellValue(15, lCurrentRow)
        LoadRequisition()

    End Sub

    ''' <summary>
    ''' Jumps to the item that CurrentReq reports as last valid.
    ''' </summary>
    Private Sub GoToLastItem()

        ItemPointer = CurrentReq.LastValidItem
        LoadRequisition()

    End Sub

    ''' <summary>
    ''' If the row cannot be read, the method returns without reloading. Unlike the other moves,
    ''' this one also refreshes which fields are enabled.
    ''' </summary>
    Private Sub GoToSelectedItem(ByVal RowToGoTo As Int32)

        Try
            ItemPointer = grdItems.GetCellValue(15, RowToGoTo)
        Catch ex As Exception
            Exit Sub
        End Try

        LoadRequisition()
        EnableDisableFields()

    End Sub

#End Region


End Class
