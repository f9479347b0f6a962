Option Strict Off
Option Explicit On
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangeMergeItem
    Inherits System.Windows.Forms.Form

    Private Sub LoadRequisition()
        ' PURPOSE: This procedure will load the contents of the
        '          requsition object into the screen

        _InitialLoad = True 'Don't fire events or units logic

        ' ClearScreen also empties both grids, so the AddRow calls below start again at row 0.
        ClearScreen()

        ' The caption is set before the count check, so an empty requisition still shows its item
        ' header.
        grpItem.Text = "Item " & CurrentReq.ItemSeqNumber(ItemPointer) & " of " & CurrentReq.ItemDisplayedCount

        If CurrentReq.ItemDisplayedCount = 0 Then
            _InitialLoad = False 'resume events
            Exit Sub
        End If

        txtItem.Text = CurrentReq.ItemNumber(ItemPointer)
        cboPrint.SelectedValue = CurrentReq.ItemPrint(ItemPointer)

        ' Get flag from class
        If CurrentReq.ItemDiscountFlag(ItemPointer).Trim = "" Then
            ' A blank flag is defaulted and written back into CurrentReq, so merely loading an
            ' item can change it. Header Discount 0 gives "N". A nonzero header discount gives "G"
            ' and copies the header percent onto the item. Any failure gives "N".
            Try
                If CurrentReq.Discount = 0 Then
                    CurrentReq.ItemDiscountFlag(ItemPointer) = "N"
                Else
                    CurrentReq.ItemDiscountFlag(ItemPointer) = "G"
                    CurrentReq.ItemDiscountPercent(ItemPointer) = CurrentReq.Discount
                End If
            Catch exSys As System.Exception
                CurrentReq.ItemDiscountFlag(ItemPointer) = "N"
            End Try
        End If

        cboDiscountFlag.SelectedValue = CurrentReq.ItemDiscountFlag(ItemPointer)

        ' Only load these fields with real values if item is purchase or
        ' direct delivery.  Otherwise load it with blanks.

        If CurrentReq.ItemPrint(ItemPointer) = "Y" Or CurrentReq.ItemPrint(ItemPointer) = "S" Then

            ' For print values other than "Y" and "S", these fields keep the blanks left by
            ' ClearScreen.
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

        txtSubTax.Text = CurrentReq.ItemSubjectToTax
        txtRate.Text = CurrentReq.ItemRate
        txtSubTotal.Text = CurrentReq.ItemSubTotal
        txtTotalTax.Text = CurrentReq.ItemTaxTotal
        txtGrandTotal.Text = CurrentReq.ItemGrandTotal

        'load the accounttotals into the account grid on the screen
        Dim x As Integer = 0
        Dim varTaxInfo() As Requisition.AccountClassLayout

        varTaxInfo = CurrentReq.AccountClassInfo

        Try
            ' UBound throws when AccountClassInfo is Nothing. The catch leaves grdMain empty. Row
            ' x always matches account class x because ClearScreen emptied the grid first.
            For x = 0 To UBound(varTaxInfo)
                grdMain.AddRow()

                'we have an existing account line 

                internalAcctControl.ClipText = varTaxInfo(x).AccountClass
                grdMain.SetCellValue(1, x, internalAcctControl.FormattedText)
                grdMain.SetCellValue(4, x, varTaxInfo(x).Amount)
                grdMain.SetCellValue(5, x, varTaxInfo(x).Percent)

                'Put zeroes in the line by line fields - prevents nulls
                grdMain.SetCellValue(2, x, "0.00")
                ' Zeroing columns 2 and 3 gives every row a value, even for items whose split is
                ' not SD or SP. Split lines then overwrite only their own rows.
                grdMain.SetCellValue(3, x, "0.00")

            Next
        Catch exSys As System.Exception
        End Try ' Could be mothing in the grid
        ' Only SD and SP splits carry per-line amounts. Every other split keeps the zeros set
        ' above.
        If CurrentReq.ItemSplit(ItemPointer) = "SD" Or CurrentReq.ItemSplit(ItemPointer) = "SP" Then
            x = 0
            Dim varItemTaxInfo() As Requisition.ItemAccountLayout

            varItemTaxInfo = CurrentReq.ItemAccountLineAmounts(ItemPointer)

            Try
                For x = 0 To UBound(varItemTaxInfo)
                    ' AcctLine is 1-based while grid rows are 0-based, so AcctLine "3" writes to
                    ' row 2. Rows exist only for the account classes added above, so a line number
                    ' past the last row throws, and the catch silently drops that line and every
                    ' line after it.
                    grdMain.SetCellValue(2, CInt(varItemTaxInfo(x).AcctLine) - 1, varItemTaxInfo(x).Amount)
                    grdMain.SetCellValue(3, CInt(varItemTaxInfo(x).AcctLine) - 1, varItemTaxInfo(x).Percent)
                Next
            Catch exSys As System.Exception
            End Try 'could be nothing in the grid

        End If

        Try
            With CurrentReq

                If .DatePaid.Trim = "" Then tsbDatePaid.Text = "Date Paid: N/A" Else tsbDatePaid.Text = "Date Paid: " & .DatePaid

                ' A change order of "00" is shown as N/A, the same as a blank one.
                If (.ChangeOrder.Trim = "") Or (.ChangeOrder = "00") Then _
                    tsbChangeOrder.Text = "Change Order: N/A" Else tsbChangeOrder.Text = "Change Order: " & .ChangeOrder

                If .DatePrinted.Trim = "" Then tsbPrinted.Text = "Date Printed: N/A" Else tsbPrinted.Text = "Date Printed: " & .DatePrinted

                tsbAudit.Text = .AuditInfo
            End With

            'Now add the Bottom grid info

            With grdItems
                Dim i As Integer
                ' This control is never shown; it only formats values. It is reused for every
                ' column, so each value must set MoneyPrecision before ClipText: 0 or 2 for
                ' quantity, 4 for unit cost and discount percent, 2 for totals and discount
                ' amount.
                Dim udtMoney As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
                udtMoney.AllowNegativeNumbers = False
                udtMoney.DisplayCommas = True
                udtMoney.DisplayDollarSign = False
                udtMoney.DisplayZeroWhenEmpty = True
                udtMoney.MoneyPrecision = 4
                Dim Grid As Integer = -1

                For i = 0 To CurrentReq.ItemCount - 1

                    If CurrentReq.ItemStatus(i) <> "D" Then
                        If CurrentReq.Deleted(i) = False Then
                            .AddRow()
                            Grid = Grid + 1

                            .SetCellValue(0, Grid, CurrentReq.ItemNumber(i))
                            .SetCellValue(1, Grid, CurrentReq.ItemPrint(i))
                            .SetCellValue(2, Grid, CurrentReq.ItemSplit(i))
                            ' Quantity shows no decimals when the server type is MPE and two
                            ' decimals otherwise.
                            If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
                                udtMoney.MoneyPrecision = 0
                            Else
                                udtMoney.MoneyPrecision = 2
                            End If
                            udtMoney.ClipText = CurrentReq.ItemQuantity(i)
                            .SetCellValue(3, Grid, udtMoney.Text)
                            .SetCellValue(4, Grid, CurrentReq.ItemUnit(i))
                            udtMoney.MoneyPrecision = 4
                            udtMoney.ClipText = CurrentReq.ItemUnitCost(i)
                            .SetCellValue(5, Grid, udtMoney.Text)
                            udtMoney.MoneyPrecision = 2
                            udtMoney.ClipText = CurrentReq.ItemTotalCost(i)
                            .SetCellValue(6, Grid, udtMoney.Text)
                            .SetCellValue(7, Grid, CurrentReq.ItemTax(i))
                            .SetCellValue(8, Grid, CurrentReq.ItemStockNumber(i))
                            .SetCellValue(9, Grid, CurrentReq.ItemAsset(i))

                            ' Discount columns 10 to 12 are filled only when the server type is
                            ' not MPE. On MPE those cells keep whatever AddRow gives them.
                            If EntryPoint._MySocketProxy.ServerDataType.Trim <> "MPE" Then
                                .SetCellValue(10, Grid, CurrentReq.ItemDiscountFlag(i))
                                udtMoney.MoneyPrecision = 4
                                udtMoney.ClipText = CurrentReq.ItemDiscountPercent(i)
                                .SetCellValue(11, Grid, udtMoney.Text)
                                udtMoney.MoneyPrecision = 2
                                udtMoney.ClipText = CurrentReq.ItemDiscountAmount(i)
                                .SetCellValue(12, Grid, udtMoney.Text)
                            End If

                            ' Column 13 holds the item's index in CurrentReq, not its row. Rows
                            ' skip items with status "D" or flagged Deleted, so with item 1
                            ' deleted, item 3 lands in row 2. FindRowForItemInGrid depends on this
                            ' column.
                            .SetCellValue(13, Grid, i)
                        End If
                    End If
                Next
            End With

            ' Converts the item index to its visible row, because deleted items shift the rows.
            Dim varRowPtr As Integer = FindRowForItemInGrid(ItemPointer)
            grdItems.GoToRow(varRowPtr)

        Catch exSys As System.Exception
            'error - just don't load the bottom grid
        End Try

        _InitialLoad = False 'resume events
    End Sub
    ''' <summary>
    ''' Searches column 13 for ItemPointer and returns that row.
    ''' </summary>
    Private Function FindRowForItemInGrid(ByVal ItemPointer As Integer) As Integer
        With grdItems
            Dim i As Integer
            Try
                For i = 0 To CurrentReq.ItemDisplayedCount
                    ' Returns 0 when no row matches or a cell read fails, so the grid falls back
                    ' to its first row.
                    If CInt(.GetCellValue(13, i)) = ItemPointer Then
                        Return i
                    End If
                Next
            Catch exSys As System.Exception
                Return 0
            End Try
            Return 0
        End With
    End Function
    Private Sub ClearScreen()
        'PURPOSE: Clears the fields

        Dim ctl As Control

        For Each ctl In grpItem.Controls
            Select Case ctl.GetType
                Case GetType(TELTANORSystem.GUI.Controls.TELTANORCheckBox) : CType(ctl, TELTANORSystem.GUI.Controls.TELTANORCheckBox).Checked = False
                Case GetType(TELTANORSystem.GUI.Controls.TELTANORComboBox)
                    ' SelectedIndex = 0 throws on a combo with no entries. That case is ignored
                    ' and the combo is left as it is.
                    Try : CType(ctl, TELTANORSystem.GUI.Controls.TELTANORComboBox).SelectedIndex = 0
                    Catch exSys As System.Exception : End Try
                Case GetType(TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) : CType(ctl, TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2).ClearDate()
                Case GetType(TELTANORSystem.GUI.Controls.TELTANORTextBox) : CType(ctl, TELTANORSystem.GUI.Controls.TELTANORTextBox).Clear()
                Case GetType(System.Windows.Forms.MaskedTextBox) : CType(ctl, System.Windows.Forms.MaskedTextBox).Clear()
                Case GetType(TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl) : CType(ctl, TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl).Clear()
            End Select
        Next

        txtSubTax.Clear()
        txtRate.Clear()
        txtSubTotal.Clear()
        txtTotalTax.Clear()
        txtGrandTotal.Clear()
        txtUnit.Text = ""

        grdMain.ClearGrid()
        grdItems.ClearGrid()

    End Sub
    Private Sub EnableDisableFields()

        ' With no displayed items there is nothing to save, so the dirty flag is cleared.
        If CurrentReq.ItemDisplayedCount = 0 Then
            _IsDirty = False
        End If


        'DISABLE TAB STOPS ON ALL FIELDS EXCEPT DESCRIPTION
        txtSubTax.TabStop = False
        txtRate.TabStop = False
        txtSubTotal.TabStop = False
        txtTotalTax.TabStop = False
        txtGrandTotal.TabStop = False
        txtItem.TabStop = False
        txtTotalCost.TabStop = False


        cboPrint.Editable = False
        cboDiscountFlag.Editable = False
        txtDiscountPercent.Editable = False
        txtDiscountAmount.Editable = False
        cboSplit.Editable = False
        txtQuantity.Editable = False
        txtUnit.Editable = False
        txtUnitCost.Editable = False
        cboTax.Editable = False
        txtStockNum.Editable = False
        cboFA.Editable = False
        cboPrint.TabStop = False
        cboDiscountFlag.TabStop = False
        txtDiscountPercent.TabStop = False
        txtDiscountAmount.TabStop = False
        cboSplit.TabStop = False
        txtQuantity.TabStop = False
        txtUnit.TabStop = False
        txtUnitCost.TabStop = False
        cboTax.TabStop = False
        txtStockNum.TabStop = False
        cboFA.TabStop = False
        grdMain.TabStop = False

        ' Description is the only field the user can edit, and only outside view mode.
        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfView Then
            txtDesc.Editable = False
            txtDesc.TabStop = False
        Else
            txtDesc.Editable = True
            txtDesc.TabStop = True
        End If


        'Set the state of the row control menu items        
        mnuFirst.Enabled = False : tsbFirst.Enabled = False
        mnuPrevious.Enabled = False : tsbPrevious.Enabled = False

        If CurrentReq.ItemCount > 0 Then
            ' First and Previous stay disabled on the first valid item. Next and Last below stay
            ' disabled on the last valid item. Both checks use ItemCount, not ItemDisplayedCount.
            If ItemPointer <> CurrentReq.FirstValidItem Then
                mnuFirst.Enabled = True : tsbFirst.Enabled = True
                mnuPrevious.Enabled = True : tsbPrevious.Enabled = True
            End If
        End If

        mnuNext.Enabled = False : tsbNext.Enabled = False
        mnuLast.Enabled = False : tsbLast.Enabled = False
        If CurrentReq.ItemCount > 0 Then
            If ItemPointer <> CurrentReq.LastValidItem Then
                mnuNext.Enabled = True : tsbNext.Enabled = True
                mnuLast.Enabled = True : tsbLast.Enabled = True
            End If
        End If

        grdMain.TabStop = False
        cboDiscountFlag.TabStop = False
        txtDiscountPercent.TabStop = False
        txtDiscountAmount.TabStop = False

        ' Both panels first blend into the group background. Only add and edit modes then outline
        ' one of them.
        pnlItems.BackColor = grpItem.BackColor
        pnlItems.BorderColor = grpItem.BackColor
        pnlDiscount.BackColor = grpItem.BackColor
        pnlDiscount.BorderColor = grpItem.BackColor

        If Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfAdd Or _
           Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.dfEdit Then
            ' The silver panel with a black border marks the section being worked on: discount
            ' fields in DiscountMode, item fields otherwise.
            If (DiscountMode) Then
                pnlItems.BackColor = grpItem.BackColor
                pnlItems.BorderColor = grpItem.BackColor
                pnlDiscount.BackColor = Color.Silver
                pnlDiscount.BorderColor = Color.Black
            Else
                pnlItems.BackColor = Color.Silver
                pnlItems.BorderColor = Color.Black
                pnlDiscount.BackColor = grpItem.BackColor
                pnlDiscount.BorderColor = grpItem.BackColor
            End If
        End If

        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Places the description box, its labels and the size menu checks for the stored size "1", "2"
    ''' or "3". Any other value leaves the menu checks unchanged.
    ''' </summary>
    Private Sub ResizeDescriptionField()

        Dim lngDummy As Integer
        Dim sfTextSize As SizeF

        Try
            'Set the font
            txtDesc.Font = GetCommentFontSize(frmChangeMergeItemDesc)
            'Set the textbox size.
            txtDesc.Size = GetCommentSize(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmChangeMergeItemDesc)
            'Set the label position
            lblLinesRemaining.Location = GetLinesRemainingLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmChangeMergeItemDesc)
            'Set the label position
            lblDescription.Location = GetDescLabelLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmChangeMergeItemDesc)
            'Set the textbox position
            txtDesc.Location = GetDescriptionLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmChangeMergeItemDesc)

            'Set the menu options
            Select Case frmChangeMergeItemDesc
                Case "1"
                    mnuSmall.Checked = True
                    mnuMedium.Checked = False
                    mnuLarge.Checked = False
                Case "2"
                    mnuSmall.Checked = False
                    mnuMedium.Checked = True
                    mnuLarge.Checked = False
                Case "3"
                    mnuSmall.Checked = False
                    mnuMedium.Checked = False
                    mnuLarge.Checked = True
            End Select

            'Resize the description field
            Try
                ' These extra offsets apply only at the 125% view. Each call first resets
                ' positions from the Get functions above, so repeated calls do not stack the
                ' shifts.
                If _ViewSizeIs125 Then
                    Select Case frmChangeMergeItemDesc
                        Case "1"
                            'Adjust the height of the textbox AND the labels
                            'Set the length of the textbox.
                            lngDummy = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
                            'Create a string with some number of zero characters.
                            Dim strDummyString As String = New String("0"c, lngDummy)
                            Dim lngWidth As Integer
                            ' Width is measured from DescriptionLength zeros in the current font.
                            ' For example, a length of 40 at size "1" gives the measured width
                            ' plus 6.
                            Using g As Graphics = txtDesc.CreateGraphics
                                sfTextSize = g.MeasureString(strDummyString, txtDesc.Font)
                            End Using
                            lngWidth = CInt(Math.Ceiling(sfTextSize.Width))

                            ' Shorter lengths get more padding: under 50 adds 6, 50 to 58 adds 2,
                            ' and 59 or more adds none.
                            If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 50 Then
                                'Add 6 to the result and set the textbox width to that plus 6.
                                'Setting the width accounts for the number of characters.
                                txtDesc.Width = lngWidth + 6
                            ElseIf UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 59 Then
                                'Add 2 to the result and set the textbox width to that plus 2. 
                                txtDesc.Width = lngWidth + 2
                            Else
                                txtDesc.Width = lngWidth
                            End If

                            'Set the textbox location
                            txtDesc.Location = New Point(txtDesc.Location.X + 30, txtDesc.Location.Y + 30)
                            'Set the label location accounting for a 30 pixel move. Adjust by <5 to center the label with the textbox.
                            lblDescription.Location = New Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
                            'Set the label location accounting for a 30 pixel move. Move it a bit more to allow for an added character.
                            lblLinesRemaining.Location = New Point(lblLinesRemaining.Location.X + 45, lblDescription.Location.Y)
                        Case "2"
                            'Adjust the height of the textbox AND the labels
                            'Set the length of the textbox.
                            lngDummy = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
                            'Create a string with some number of zero characters.
                            Dim strDummyString As String = New String("0"c, lngDummy)
                            Dim lngWidth As Integer
                            Using g As Graphics = txtDesc.CreateGraphics
                                sfTextSize = g.MeasureString(strDummyString, txtDesc.Font)
                            End Using
                            lngWidth = CInt(Math.Ceiling(sfTextSize.Width))

                            If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 50 Then
                                'Add 15, not 10, to the result and set the textbox width to that plus 15. This was determined by experimentation.
                                txtDesc.Width = lngWidth + 15
                            Else
                                'Add 10 to the result and set the textbox width to that plus 10.
                                txtDesc.Width = lngWidth + 10
                            End If

                            'Set the textbox location
                            txtDesc.Location = New Point(txtDesc.Location.X + 40, txtDesc.Location.Y + 30)
                            'Set the label location accounting for a 40 pixel move. Adjust by <5 to center the label with the textbox .
                            lblDescription.Location = New Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
                            'Set the label location accounting for a 40 pixel move. Move it a bit more to allow for an added character.
                            lblLinesRemaining.Location = New Point(lblLinesRemaining.Location.X + 80, lblDescription.Location.Y)
                        Case "3"
                            'Adjust the height of the textbox AND the labels 
                            'Set the length of the textbox.
                            lngDummy = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
                            'Create a string with some number of zero characters.
                            Dim strDummyString As String = New String("0"c, lngDummy)
                            Dim lngWidth As Integer
                            Using g As Graphics = txtDesc.CreateGraphics
                                sfTextSize = g.MeasureString(strDummyString, txtDesc.Font)
                            End Using
                            lngWidth = CInt(Math.Ceiling(sfTextSize.Width))

                            'Add 15 to the result and set the textbox width to that plus 15. This was determined by experimentation.
                            txtDesc.Width = lngWidth + 15

                            'Set the textbox location
                            txtDesc.Location = New Point(txtDesc.Location.X, txtDesc.Location.Y + 30)
                            'Set the label location to line up with the textbox.
                            lblDescription.Location = New Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
                            'Set the label location. Move it a bit more to allow for an added character.
                            lblLinesRemaining.Location = New Point(lblLinesRemaining.Location.X + 80, lblDescription.Location.Y)
                    End Select
                End If
            Catch exSys As System.Exception
            End Try

        Catch exSys As System.Exception
        End Try

    End Sub
    Private Sub LoadSettings()

        ' Falls back to "1" when no size is stored. The description is resized before the saved
        ' form settings are applied.
        frmChangeMergeItemDesc = QSSXDSProxy.SettingValue("GENERAL", "frmChangeMergeItemDesc", "1")
        ResizeDescriptionField()

        Call SaveCustomSettings.LoadFormSettings(Me, 913, 780, "")

    End Sub
    Private Sub SaveSettings()

        ' The setting is only queued here. UpdateSettings on the next line commits it.
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmChangeMergeItemDesc", frmChangeMergeItemDesc, "frmChangeMergeItemDesc", False)
        QSSXDSProxy.UpdateSettings()

        Call SaveCustomSettings.SaveFormSettings(Me, "")
        ' Each grid saves under its own key, so the two layouts never overwrite each other.
        Call SaveCustomSettings.SaveGridSettings(grdItems, True, True, True, "frmChangeMergeItemItems")
        Call SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmChangeMergeItemMain")

    End Sub
End Class
