' Edits one line item of the change order held in CurrentCO and saves it. ComputeTotalCost derives
' the line total from quantity, unit cost and discount mode. SaveData drives the save: it ends
' pending grid edits, runs CommitData twice around an account rebuild, then checks balances and
' sends the item to the server. CommitData calls VerifyData first, then copies the form fields and
' the grdMain distribution rows into CurrentCO at ItemPointer. LoadCommentsIntoArrayMPE wraps the
' description into _strHoldArray, and CommitData passes that array to the item, so it must run
' before a commit.
Imports System.Math
Imports TELTANORSystem.BusinessObjects
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Utilities


Partial Public Class frmChangeItem
    Inherits System.Windows.Forms.Form

#Region "Form Variables"
#End Region

#Region "Form Subs"

    ''' <summary>
    ''' Sets the line total from the selected discount mode. The quantity and unit cost text are
    ''' converted to numbers implicitly when multiplied. Example with quantity 4 and unit cost 25:
    ''' under "P" with 10 percent, the total is 100 - 10 = 90 and the discount amount is 10. Under
    ''' "D", the typed discount amount is subtracted as given.
    ''' </summary>
    Private Sub ComputeTotalCost()
        'compute the total cost

        'Note: Empty discount flag is assumed to be Not Discounted

        Try
            ' "G" applies the change order's own Discount percentage rather than the percent typed
            ' on the form.
            If cboDiscountFlag.SelectedValue.ToString.Trim = "G" Then
                txtTotalCost.ClipText = CStr((txtQuantity.Text * txtUnitCost.Text) - (txtQuantity.Text * txtUnitCost.Text * (CurrentCO.Discount / 100)))
                txtDiscountAmount.ClipText = CStr((txtQuantity.Text * txtUnitCost.Text) - (txtTotalCost.Text))
            ElseIf cboDiscountFlag.SelectedValue.ToString.Trim = "P" Then
                txtTotalCost.ClipText = CStr((txtQuantity.Text * txtUnitCost.Text) - (txtQuantity.Text * txtUnitCost.Text * (CDbl(txtDiscountPercent.Text) / 100)))
                txtDiscountAmount.ClipText = CStr((txtQuantity.Text * txtUnitCost.Text) - (txtTotalCost.Text))
            ElseIf cboDiscountFlag.SelectedValue.ToString.Trim = "D" Then
                txtTotalCost.ClipText = CStr((txtQuantity.Text * txtUnitCost.Text) - CDbl(txtDiscountAmount.Text))
            Else
                txtTotalCost.ClipText = CStr(txtQuantity.Text * txtUnitCost.Text)
            End If
        Catch ex As Exception
            ' Any conversion failure falls back to a zero total. That includes blank or
            ' non-numeric text and a discount combo with no selection.
            txtTotalCost.ClipText = "0"
        End Try

    End Sub

    Private Sub LoadDefaultValues()

        ' Presets the tax combo only when adding, and only when the user's security record holds a
        ' non-blank flag. A value the combo rejects is ignored, so the combo keeps its prior
        ' selection.
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.FM_ADD Then
            If Not _USERSEC_PXENCM.PresetApprovalFlag.Trim = "" Then
                Try
                    cboTax.SelectedValue = _USERSEC_PXENCM.PresetApprovalFlag
                Catch ex As Exception
                    'just ignore
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False without touching CurrentCO when VerifyData fails. On success, every per-item
    ''' property at ItemPointer is overwritten from the form, and the distribution for the chosen
    ''' split type is pushed as well.
    ''' </summary>
    Private Function CommitData() As Boolean
        'commits the current data being viewed to the ChangeOrder Object

        If Not VerifyData() Then
            Return False
        End If

        CurrentCO.ItemDiscountFlag(ItemPointer) = cboDiscountFlag.SelectedValue.ToString
        CurrentCO.ItemDiscountPercent(ItemPointer) = txtDiscountPercent.Text
        CurrentCO.ItemDiscountAmount(ItemPointer) = txtDiscountAmount.Text
        CurrentCO.ItemPrint(ItemPointer) = cboPrint.SelectedValue.ToString
        CurrentCO.ItemSplit(ItemPointer) = cboSplit.SelectedValue.ToString
        CurrentCO.ItemQuantity(ItemPointer) = txtQuantity.Text
        CurrentCO.ItemUnit(ItemPointer) = txtUnit.Text
        CurrentCO.ItemUnitCost(ItemPointer) = txtUnitCost.Text
        CurrentCO.ItemTax(ItemPointer) = cboTax.SelectedValue.ToString
        CurrentCO.ItemStockNumber(ItemPointer) = txtStockNum.Text
        CurrentCO.ItemAsset(ItemPointer) = cboFA.SelectedValue.ToString
        CurrentCO.UpdateItemDescritpion(ItemPointer, _strHoldArray) '--for comments

        ' Numeric split values also enter this branch, so an item split first stores the grid
        ' amounts here. It is then handled again further down.
        If (cboSplit.SelectedValue.ToString() = "SD" OrElse IsNumeric(cboSplit.SelectedValue.ToString)) Then
            ' Each grid row's amount includes tax and is divided into a base part and a tax part
            ' in proportion to the row's share of the taxed total. Example with total 100, tax "Y"
            ' and rate 8: tax is 8, so the taxed total is 108. A row of 54 is 50.0000 percent of
            ' it, which gives tax 4.00 and base 50.00.
            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems = True Then
                Dim intCount As Integer = 0

                Dim dblSDAmounts() As Double
                Dim dblSDAmountsTax() As Double

                dblSDAmounts = Nothing
                dblSDAmountsTax = Nothing

                Dim decTotalCost As Double = CDbl(txtTotalCost.Text)
                Dim decTotalCostTax As Double = 0
                If cboTax.SelectedValue.ToString() = "Y" Then
                    decTotalCostTax = decTotalCostTax + Math.Round(decTotalCost * (CDbl(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                End If
                Dim decCostWithTax As Decimal = Math.Round(CDec(decTotalCost + decTotalCostTax), 2, MidpointRounding.AwayFromZero)

                ' Both arrays grow by one element per grid row. With an empty grid, they stay
                ' Nothing and are passed that way.
                For intCount = 0 To grdMain.RowCount - 1
                    ReDim Preserve dblSDAmounts(intCount) : ReDim Preserve dblSDAmountsTax(intCount)

                    Try
                        dblSDAmounts(intCount) = CDbl(grdMain.GetCellValue(GridMainCol.ExistingTotalCost, intCount))
                    Catch ex As Exception
                        dblSDAmounts(intCount) = 0
                    End Try

                    Dim decAmount2 As Decimal = 0
                    Dim decAmount1 As Decimal = CDbl(dblSDAmounts(intCount))
                    ' A zero row amount or a zero taxed total leaves the share at 0, which avoids
                    ' a division by zero; that row then gets no tax.
                    If decAmount1 <> 0 AndAlso decCostWithTax <> 0 Then
                        decAmount2 = Math.Round(decAmount1 / decCostWithTax * 100, 4, MidpointRounding.AwayFromZero)
                    End If

                    Dim dblSDAmountTax1 As Double = 0
                    dblSDAmountTax1 = Math.Round((decAmount2 / 100) * decTotalCostTax, 2, MidpointRounding.AwayFromZero)
                    Dim decSDAmountTax2 As Double = 0
                    decSDAmountTax2 = Math.Round(decAmount1 - dblSDAmountTax1, 2, MidpointRounding.AwayFromZero)

                    dblSDAmounts(intCount) = decSDAmountTax2
                    dblSDAmountsTax(intCount) = dblSDAmountTax1
                Next intCount

                CurrentCO.ItemMoveSDAmounts(ItemPointer, dblSDAmounts, dblSDAmountsTax)
            Else
                ' Without the base-tax display, the raw row amounts are stored and no tax array is
                ' passed.
                Dim intCount As Integer = 0
                Dim dblSDAmounts() As Double

                For intCount = 0 To grdMain.RowCount - 1
                    ReDim Preserve dblSDAmounts(intCount)
                    Try
                        dblSDAmounts(intCount) = CDbl(grdMain.GetCellValue(GridMainCol.ExistingTotalCost, intCount))
                    Catch ex As Exception
                        dblSDAmounts(intCount) = 0
                    End Try
                Next intCount

                CurrentCO.ItemMoveSDAmounts(ItemPointer, dblSDAmounts, Nothing)
            End If
        End If

        ' For "SP", the grid holds percentages rather than amounts, and unreadable cells count as
        ' 0.
        If (cboSplit.SelectedValue.ToString() = "SP") Then
            Dim intCount As Integer = 0
            Dim dblSPPercents() As Double

            For intCount = 0 To grdMain.RowCount - 1
                ReDim Preserve dblSPPercents(intCount)
                Try
                    dblSPPercents(intCount) = CDbl(grdMain.GetCellValue(GridMainCol.ExistingPercent, intCount))
                Catch ex As Exception
                    dblSPPercents(intCount) = 0
                End Try
            Next intCount
            CurrentCO.ItemMoveSPAmounts(ItemPointer, dblSPPercents)
        End If

        'when the split is ITEM (the value will be the sequence number) 
        Dim intSplitValue As Integer = 0

        Try
            ' Non-numeric split codes such as "SD", "SP" or "CP" throw on conversion and leave the
            ' value at 0, which skips the item branch.
            intSplitValue = CInt(cboSplit.SelectedValue)
        Catch ex As Exception ' by the time we get here - its too dangerous to do anything but dice the value
        End Try

        ' The split value is a 1-based row number, and the whole line total goes to that row.
        ' Example: split "3" over four rows gives index 2 the total and 0 to the rest.
        ' ItemMoveSDAmounts is called a second time with these values.
        If Not intSplitValue = 0 Then
            Dim intCount As Integer = 0
            Dim dblITEMAmounts() As Double

            For intCount = 0 To grdMain.RowCount - 1
                ReDim Preserve dblITEMAmounts(intCount)

                If intCount = (intSplitValue - 1) Then
                    dblITEMAmounts(intCount) = CDbl(txtTotalCost.Text)
                Else
                    dblITEMAmounts(intCount) = 0
                End If
            Next intCount

            CurrentCO.ItemMoveSDAmounts(ItemPointer, dblITEMAmounts, Nothing)
        End If

        'this must be done so the [Iterate Update On Return] will access the data grid on show and to reduce the computational time of updating the grid 
        'every time the back to item list is pressed
        booUpdateOnReturn = True

        Return True

    End Function

    ''' <summary>
    ''' Returns True only after the server accepts the item. It then clears the dirty flag and
    ''' closes the form. Every failing step returns False and leaves the form open.
    ''' </summary>
    Private Function SaveData() As Boolean
        Try
            ' Moving focus off the current editor and ending grid edits pushes any pending cell
            ' values into the controls before CommitData reads them.
            cboPrint.Focus()
        Catch ex As Exception
        End Try
        grdItems.EndEdit()
        grdMain.EndEdit()

        'set the current item  values
        If Not CommitData() Then
            Return False
        End If

        'rebuild the accounts suffix
        CurrentCO.ItemsRebuildAcctsAfterCommit(ItemPointer)

        'recommit after the ItemsRebuildAcctsAfterCommit 
        If Not CommitData() Then
            Return False
        End If
        ' The item is committed now (as frmRQItem marks it), or ItemsReadyForUpdate refuses the added item.
        CurrentCO.SetAddedItemNotCommited(ItemPointer) = "N"

        'make sure it doesnt in violation of addamount
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.FM_ADD Then
            ' The balance check runs only for new items; _booOverrideMode is passed through to
            ' CurrentCO.
            If Not CurrentCO.CheckAccountBalancesOK(_booOverrideMode) Then
                Return False
            End If
        End If

        If Not CurrentCO.ItemsReadyForUpdate Then Return False


        If Mode = TELTANOREnumerations.DATA_FORM_MODE.FM_ADD Then
            With CurrentCO
                ' The item is accepted only when all three stages succeed in order: send,
                ' validate, then confirm the update. Each failing stage reports the same failure
                ' message.
                If .ChangeItemSentToServer() Then
                    If .ValidAddItemData() Then
                        If .AddItemDataUpdated Then
                            DisplayStatus("Add successful.")
                            _IsDirty = False
                            Me.Close()
                        Else
                            DisplayStatus("Add failed.")
                            Return False
                        End If
                    Else
                        DisplayStatus("Add failed.")
                        Return False
                    End If
                Else
                    DisplayStatus("Add failed.")
                    Return False
                End If
            End With
        Else
            With CurrentCO
                If .ChangeItemSentToServer() Then
                    If .ValidChangeItemData() Then
                        If .ChangeItemDataUpdated Then
                            DisplayStatus("Update successful.")
                            _IsDirty = False
                            Me.Close()
                        Else
                            DisplayStatus("Update failed.")
                            Return False
                        End If
                    Else
                        DisplayStatus("Update failed.")
                        Return False
                    End If
                Else
                    DisplayStatus("Update failed.")
                    Return False
                End If
            End With
        End If

        Return True

    End Function

    ''' <summary>
    ''' The checks run in order and stop at the first failure, showing a message box. Checks on the
    ''' split distribution can write a correction into grdMain before comparing.
    ''' </summary>
    Private Function VerifyData() As Boolean

        'variables
        Dim decQuantity, decUnitCost, decDiscount As Double
        'make sure we have a description
        If txtDesc.Text.Trim = "" Then
            MsgBox("A description must be entered.", MsgBoxStyle.OkOnly, "Edit Item")
            Return False
        End If

        If txtQuantity.Text.Trim = "" Then
            MsgBox("A quantity must be entered.", MsgBoxStyle.OkOnly, "Edit Item")
            Return False
        End If

        'make sure we have a split
        If IsNothing(cboSplit.SelectedValue) Then
            MsgBox("A valid Split must be selected.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Return False
        End If

        'make sure that if we only have one account we are using the percent split method
        If CurrentCO.ItemNumberOfAccounts < 2 AndAlso Not cboSplit.SelectedValue.ToString() = "CP" Then
            MsgBox("The split must be CP (calculate percentage) if you have one account.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Return False
        End If

        'The Cost Distribution amounts are compared to see they add up correctly
        If (cboSplit.SelectedValue.ToString() = "SD" OrElse IsNumeric(cboSplit.SelectedValue.ToString)) Then
            Dim Count As Integer = 0
            Dim dcmSD As Decimal = 0 : Dim dcmTotalQuantity As Decimal = 0

            For Count = 0 To grdMain.RowCount - 1
                Try
                    Try
                        dcmTotalQuantity = CDec(grdMain.GetCellValue(GridMainCol.ExistingTotalCost, Count))
                    Catch ex As Exception
                        dcmTotalQuantity = 0
                    End Try

                    If dcmTotalQuantity = 0 Then
                        If Count = (grdMain.RowCount - 1) Then ' the last row we compensate for a zero
                            ' With the base-tax display, the target the rows must reach is the
                            ' line total plus its rounded tax.
                            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                                Dim decTotalCost As Decimal
                                Dim dblSumCost As Double

                                decTotalCost = CDec(txtTotalCost.Text)
                                Dim decTotalTaxCost As Decimal = 0
                                If cboTax.SelectedValue.ToString() = "Y" Then
                                    decTotalTaxCost = decTotalTaxCost + Math.Round(decTotalCost * (CDec(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                                End If

                                dblSumCost = decTotalCost + decTotalTaxCost

                                If dblSumCost <> dcmSD Then
                                    grdMain.SetCellValue(GridMainCol.ExistingTotalCost, Count, Math.Round(dblSumCost - dcmSD, 2, MidpointRounding.AwayFromZero))
                                    Dim decNewAmount1 As Decimal = Math.Round(CDec(grdMain.GetCellValue(GridMainCol.ExistingTotalCost, Count)), 2, MidpointRounding.AwayFromZero)
                                    dcmSD = dcmSD + decNewAmount1
                                End If
                            Else
                                If CDbl(txtTotalCost.Text) <> dcmSD Then
                                    grdMain.SetCellValue(GridMainCol.ExistingTotalCost, Count, Math.Round(CDbl(txtTotalCost.Text) - dcmSD, 2, MidpointRounding.AwayFromZero))
                                    dcmSD = dcmSD + Math.Round(CDec(grdMain.GetCellValue(GridMainCol.ExistingTotalCost, Count)), 2, MidpointRounding.AwayFromZero)
                                End If
                            End If
                        End If
                    Else
                        dcmSD = dcmSD + Math.Round(CDec(dcmTotalQuantity), 2, MidpointRounding.AwayFromZero)
                    End If
                Catch ex As Exception
                    dcmSD = dcmSD + CDec(0)
                End Try
            Next Count


            ' The final comparison uses the same target as the fill step: total plus tax when the
            ' base-tax display is on, the plain total otherwise. Unparseable text counts as 0.
            If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then
                Dim decTotalCost As Decimal = CDec(0)
                Try
                    decTotalCost = CDec(txtTotalCost.Text)
                Catch ex As Exception

                End Try
                Dim decTotalTaxCost As Decimal = 0
                Try
                    If cboTax.SelectedValue.ToString() = "Y" Then
                        decTotalTaxCost = decTotalTaxCost + Math.Round(decTotalCost * (CDec(txtRate.Text) / 100), 2, MidpointRounding.AwayFromZero)
                    End If
                Catch ex As Exception
                End Try

                Dim dblSumCost As Decimal = decTotalCost + decTotalTaxCost
                If dblSumCost = dcmSD Then
                Else
                    MsgBox("The total Item Amounts plus tax are not equal the Total Cost.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Return False
                End If
            Else
                Dim decTotalCost As Decimal = CDec(0)
                Try
                    decTotalCost = CDec(txtTotalCost.Text)
                Catch ex As Exception
                End Try

                If decTotalCost <> dcmSD Then
                    MsgBox("The total Item Amounts are not equal the Total Cost.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Return False
                End If
            End If
        End If

        If cboSplit.SelectedValue.ToString() = "SP" Then
            Dim Count As Integer = 0
            Dim decSPTotal As Decimal = 0
            For Count = 0 To grdMain.RowCount - 1
                Try
                    decSPTotal = decSPTotal + CDec(grdMain.GetCellValue(GridMainCol.ExistingPercent, Count))
                Catch ex As Exception
                    decSPTotal = decSPTotal + 0
                End Try
            Next Count
            ' Percentages must add to exactly 100, with unreadable cells counted as 0.
            If decSPTotal <> 100 Then
                MsgBox("The total Item Percentages must be equal to 100%.", MsgBoxStyle.OkOnly, "Edit Item")
                Return False
            End If
        End If

        'qty * # cost 
        decQuantity = 0 : decUnitCost = 0 : decDiscount = 0
        ' Unparseable quantity, unit cost or discount text is treated as 0 for the discount checks
        ' that follow.
        Try
            decQuantity = CDbl(txtQuantity.Text)
        Catch ex As Exception
        End Try
        Try
            decUnitCost = CDbl(txtUnitCost.Text)
        Catch ex As Exception
        End Try
        Try
            decDiscount = CDbl(txtDiscountAmount.Text)
        Catch ex As Exception
        End Try

        ' When quantity times unit cost is positive, the discount may not exceed it. When it is
        ' zero or negative, no positive discount is allowed.
        If decQuantity * decUnitCost > 0 Then

            If decDiscount > decQuantity * decUnitCost Then
                MsgBox("The discount amount cannot be greater than the total amount of the item.", MsgBoxStyle.OkOnly, "Edit Item")
                Return False
            End If
        Else
            'negative quantities can ONLY have negative discount flags because it is a credit
            If decDiscount > 0 Then
                MsgBox("A discount amount cannot be entered for an item with a negative total amount.", MsgBoxStyle.OkOnly, "Edit Item")
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' All resets share one Try, so an exception on any assignment silently skips the ones after
    ''' it. The total is reset to "0.00" rather than blank.
    ''' </summary>
    Private Sub ClearFieldsForDisplayLine()
        'clears all the fields used for the display line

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
    ''' Rebuilds _strHoldArray from txtDesc as lines of at most 36 characters. A carriage return
    ''' forces a break, and line feeds are dropped. The array always starts with one empty element,
    ''' so a blank description leaves a single "" entry.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayMPE()
        '-comments
        Dim x As String
        Dim stringCommments As String = txtDesc.Text
        Dim intArrayCount As Integer = 0
        Dim counter As Integer
        Dim intCounter2 As Integer = 0
        Dim pos As Integer
        Dim strLine As String = ""
        Dim strExtraWord As String = ""
        Dim booSplitLine As Boolean = False
        ReDim _strHoldArray(0)
        _strHoldArray(0) = ""
        '--read each character
        For counter = 1 To Len(stringCommments)
            x = Mid$(stringCommments, counter, 1)

            'if characater is a car return and it is not the last one then assume split line
            If x = vbCr Then
                ' A carriage return breaks the line only when at least two more characters follow
                ' it. A trailing CR or CR+LF therefore does not produce an empty last line.
                If Len(stringCommments) - counter > 1 Then
                    booSplitLine = True
                End If
            ElseIf x = Chr(10) Then
            Else
                strLine = strLine & x
                ' intCounter2 counts the characters in the current line, and line feeds are not
                ' counted.
                intCounter2 = intCounter2 + 1
            End If
            '--- clear out some varibles
            strExtraWord = ""
            '--- if we have more than 36 chacters then split line
            If intCounter2 > 36 Then
                pos = InStrRev(strLine, " ")
                ' With no space in the first 36 to break on, the line is cut hard after 36 characters
                ' and the 37th starts the next line.
                If pos = 0 OrElse pos > 36 Then
                    strExtraWord = (Mid$(strLine, 37, 1))
                    strLine = (Mid$(strLine, 1, 36))
                    booSplitLine = True
                Else ' we have an extra word (or some of it, will wrap that line)
                    ' Breaks at the last space, which stays on the current line. The characters
                    ' after it are carried over to begin the next line. Example: with 37
                    ' characters and the last space at 33, the line keeps 33 characters and 4 are
                    ' carried.
                    strExtraWord = (Mid$(strLine, (pos + 1), 37 - pos))
                    strLine = (Mid$(strLine, 1, pos))
                    booSplitLine = True
                End If
            End If
            '---if we need to split the line then split line
            If booSplitLine = True Then
                ' Adds the finished line and resets the counters. Any carried text is then placed
                ' at the start of the new line below.
                ReDim Preserve _strHoldArray(intArrayCount)
                _strHoldArray(intArrayCount) = strLine
                intArrayCount = intArrayCount + 1
                intCounter2 = 0
                booSplitLine = False
                strLine = ""
            End If
            '----now start next line if extra of whatever
            If strExtraWord.Trim <> vbNullString Then
                strLine = strExtraWord
                ' The counter resumes at the carried length so the next wrap still happens at 36
                ' characters.
                intCounter2 = Len(strExtraWord)
            End If
        Next
        ' Keeps the final partial line unless it is blank.
        If strLine.Trim <> vbNullString Then
            ReDim Preserve _strHoldArray(intArrayCount)
            _strHoldArray(intArrayCount) = strLine
            intArrayCount = intArrayCount + 1
        End If

    End Sub
#End Region

End Class
