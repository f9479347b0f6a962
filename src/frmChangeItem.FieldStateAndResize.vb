' Sets which fields, menu items and toolbar buttons on the change-item form are visible, editable,
' enabled or reachable by Tab, and lays out the description box from a saved size choice.
' EnableDisableFields works as a series of passes in a fixed order: the form mode first, then the
' item print option, then the split option, then discount mode. Each later pass can overwrite
' flags set by an earlier one, so moving a block changes the result. LoadSettings reads the stored
' size code into frmChangeItemDesc before calling ResizeDescriptionField, which reads it, and
' SaveSettings writes the same code back.
Option Strict On

Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.DatabaseManagers
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangeItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes every control state from the current mode, the item pointer and the selections,
    ''' so it can be called again after any change; the last assignment to each property wins.
    ''' </summary>
    Private Sub EnableDisableFields()

        ' Resetting _IsDirty here feeds the Save check further down, so an order with no displayed
        ' items never offers Save.
        If CurrentCO.ItemDisplayedCount = 0 Then
            'no items are entered - reset the dirty flag
            _IsDirty = False
        End If

        ' Calculated total and item fields never receive focus from the Tab key, in any mode.
        txtSubTax.TabStop = False
        txtRate.TabStop = False
        txtSubTotal.TabStop = False
        txtTotalTax.TabStop = False
        txtGrandTotal.TabStop = False
        txtItem.TabStop = False
        txtTotalCost.TabStop = False

        ' Audit mode hides these four toolbar buttons; every other mode shows them again, so a
        ' mode change in either direction is undone correctly.
        If Me.Mode = DATA_FORM_MODE.AUDIT_MODE Then
            'hide datepaid
            tsbDatePaid.Visible = False

            'hide printed
            tsbPrinted.Visible = False

            'hide change order
            tsbChangeOrder.Visible = False

            'hide audit
            tsbAudit.Visible = False
        Else
            'show all fields
            tsbDatePaid.Visible = True
            tsbPrinted.Visible = True
            tsbChangeOrder.Visible = True
            tsbAudit.Visible = True
        End If

        ' Program mode turns Save off even when _IsDirty is True; in other modes Save follows the
        ' dirty flag.
        If Me.Mode = DATA_FORM_MODE.PROGRAM_MODE Then
            'disable save
            mnuSave.Enabled = False
            tsbSave.Enabled = False

            'disable process desc, edit disc%
            mnuProcessDesc.Enabled = False
            mnuEditDiscount.Enabled = False
        Else
            If _IsDirty = True Then
                mnuSave.Enabled = True
                tsbSave.Enabled = True
            Else
                mnuSave.Enabled = False
                tsbSave.Enabled = False
            End If

            ' Trim means a value of only spaces counts as empty, so Process Desc is enabled only
            ' when a real special character is set.
            If _USERSEC_PXENCM.SpecialTextCharacter.Trim <> "" Then
                '"" is not allowed, regardless of whether it is set up in PXENCM or not
                mnuProcessDesc.Enabled = True
            Else
                mnuProcessDesc.Enabled = False
            End If

            'edit discount
            mnuEditDiscount.Enabled = True
        End If

        ' Program mode makes every item field read-only and removes it from the Tab order, grid
        ' included; the non-program branch below opens fields again selectively.
        If Me.Mode = DATA_FORM_MODE.PROGRAM_MODE Then
            'disable items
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
            txtDesc.Editable = False

            'remove tab access to all items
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
            txtDesc.TabStop = False
            grdMain.TabStop = False
        End If

        ' First and Previous start disabled and are enabled only when items exist and the pointer
        ' is not on FirstValidItem. For example, with one valid item the pointer equals both
        ' FirstValidItem and LastValidItem, so all four navigation actions stay off.
        mnuFirst.Enabled = False
        tsbFirst.Enabled = False
        mnuPrevious.Enabled = False
        tsbPrevious.Enabled = False

        If CurrentCO.ItemCount > 0 Then
            If ItemPointer <> CurrentCO.FirstValidItem Then
                mnuFirst.Enabled = True
                tsbFirst.Enabled = True
                mnuPrevious.Enabled = True
                tsbPrevious.Enabled = True
            End If
        End If

        ' Next and Last follow the same rule against LastValidItem, so on the last item only First
        ' and Previous remain.
        mnuNext.Enabled = False
        tsbNext.Enabled = False
        mnuLast.Enabled = False
        tsbLast.Enabled = False

        If CurrentCO.ItemCount > 0 Then
            If ItemPointer <> CurrentCO.LastValidItem Then
                mnuNext.Enabled = True
                tsbNext.Enabled = True
                mnuLast.Enabled = True
                tsbLast.Enabled = True
            End If
        End If

        ' This runs after the pointer checks, so audit mode turns navigation off whatever the item
        ' position.
        If Me.Mode = DATA_FORM_MODE.AUDIT_MODE Then
            'disable records control buttons in audit mode
            mnuFirst.Enabled = False
            tsbFirst.Enabled = False
            mnuPrevious.Enabled = False
            tsbPrevious.Enabled = False
            mnuNext.Enabled = False
            tsbNext.Enabled = False
            mnuLast.Enabled = False
            tsbLast.Enabled = False
        End If

        ' In every non-program mode the print option and description are open, and the print
        ' option value decides which other item fields open.
        If Me.Mode <> DATA_FORM_MODE.PROGRAM_MODE Then
            'if not in program mode

            'either enable or disable fields relevant to the selected print option
            cboPrint.Editable = True
            txtDesc.Editable = True

            cboPrint.TabStop = True
            txtDesc.TabStop = True

            Dim SelectedPO As String = ""

            ' If reading or converting the selected value throws, SelectedPO stays empty and falls
            ' into Case Else, which locks all dependent fields.
            Try
                SelectedPO = cboPrint.SelectedValue.ToString
            Catch ex As Exception

            End Try
            Select Case SelectedPO
                Case "Y"
                    ' Print option "Y" opens every item field. The discount fields are locked and
                    ' left out of the Tab order here, and only the discount-mode pass below opens
                    ' them again.
                    cboSplit.Editable = True
                    txtQuantity.Editable = True
                    txtUnit.Editable = True
                    txtUnitCost.Editable = True
                    cboTax.Editable = True
                    txtStockNum.Editable = True
                    cboFA.Editable = True
                    cboDiscountFlag.Editable = True

                    'if discount mode is not on
                    cboDiscountFlag.Editable = False
                    txtDiscountPercent.Editable = False
                    txtDiscountAmount.Editable = False

                    cboSplit.TabStop = True
                    txtQuantity.TabStop = True
                    txtUnit.TabStop = True
                    txtUnitCost.TabStop = True
                    cboTax.TabStop = True
                    txtStockNum.TabStop = True
                    cboFA.TabStop = True
                    'but disabled field must not receive focus
                    cboDiscountFlag.TabStop = True
                    cboDiscountFlag.TabStop = False
                    txtDiscountPercent.TabStop = False
                    txtDiscountAmount.TabStop = False

                Case "S"
                    ' Print option "S" opens only split, unit cost and tax; quantity, unit, stock
                    ' number and FA stay read-only and out of the Tab order.
                    cboSplit.Editable = True
                    txtQuantity.Editable = False
                    txtUnit.Editable = False
                    txtUnitCost.Editable = True
                    cboTax.Editable = True
                    txtStockNum.Editable = False
                    cboFA.Editable = False
                    cboDiscountFlag.Editable = True

                    'if discount mode is not on
                    cboDiscountFlag.Editable = False
                    txtDiscountPercent.Editable = False
                    txtDiscountAmount.Editable = False

                    cboSplit.TabStop = True
                    txtQuantity.TabStop = False
                    txtUnit.TabStop = False
                    txtUnitCost.TabStop = True
                    cboTax.TabStop = True
                    txtStockNum.TabStop = False
                    cboFA.TabStop = False
                    'but disabled field must not receive focus
                    cboDiscountFlag.TabStop = True
                    cboDiscountFlag.TabStop = False
                    txtDiscountPercent.TabStop = False
                    txtDiscountAmount.TabStop = False

                Case Else 'N, blank
                    ' Any other value, including "N" or an empty selection, locks and removes from
                    ' the Tab order every field that depends on the print option.
                    cboSplit.Editable = False
                    txtQuantity.Editable = False
                    txtUnit.Editable = False
                    txtUnitCost.Editable = False
                    cboTax.Editable = False
                    txtStockNum.Editable = False
                    cboFA.Editable = False
                    cboDiscountFlag.Editable = False
                    txtDiscountPercent.Editable = False
                    txtDiscountAmount.Editable = False

                    cboSplit.TabStop = False
                    txtQuantity.TabStop = False
                    txtUnit.TabStop = False
                    txtUnitCost.TabStop = False
                    cboTax.TabStop = False
                    txtStockNum.TabStop = False
                    cboFA.TabStop = False
                    cboDiscountFlag.TabStop = False
                    txtDiscountPercent.TabStop = False
                    txtDiscountAmount.TabStop = False

            End Select
        End If

        ' The grid takes focus only when the split value is "SD" or "SP". If the value cannot be
        ' read, the exception is swallowed and the grid keeps the False set just before.
        Try
            If Me.Mode <> DATA_FORM_MODE.PROGRAM_MODE Then
                grdMain.TabStop = False

                'either enable or disable the grid based on the split option selected
                Select Case cboSplit.SelectedValue.ToString
                    Case "SD"
                        grdMain.TabStop = True
                    Case "SP"
                        grdMain.TabStop = True
                End Select
            End If

        Catch ex As Exception
            'do nothing
        End Try

        'modifications to support discounting
        If Me.DiscountMode = True Then
            'presumption - Dialog remains at audit mode and only the discount fields are edited

            'enable discount fields
            cboDiscountFlag.Editable = True
            ' Discount mode runs after the print option pass and overrides it: only the three
            ' discount fields stay editable and tabbable, and the print, item and description
            ' fields are locked, even if "Y" or "S" opened them.
            txtDiscountPercent.Editable = True
            txtDiscountAmount.Editable = True

            'disable all other items field
            cboPrint.Editable = False
            cboSplit.Editable = False
            txtQuantity.Editable = False
            txtUnit.Editable = False
            txtUnitCost.Editable = False
            cboTax.Editable = False
            txtStockNum.Editable = False
            cboFA.Editable = False
            txtDesc.Editable = False

            'enable tabbing to the discount fields
            cboDiscountFlag.TabStop = True
            txtDiscountPercent.TabStop = True
            txtDiscountAmount.TabStop = True

            'remove tab access to all items field
            cboPrint.TabStop = False
            cboSplit.TabStop = False
            txtQuantity.TabStop = False
            txtUnit.TabStop = False
            txtUnitCost.TabStop = False
            cboTax.TabStop = False
            txtStockNum.TabStop = False
            cboFA.TabStop = False
            txtDesc.TabStop = False
        Else
            'disable tabbing to the discount fields
            cboDiscountFlag.TabStop = False
            ' Outside discount mode the discount fields always lose their Tab stops, even if an
            ' earlier pass set them.
            txtDiscountPercent.TabStop = False
            txtDiscountAmount.TabStop = False
        End If

        ' Move Lines follows the final state of txtDesc, so it must stay after the discount pass;
        ' program mode or discount mode leaves it disabled.
        If txtDesc.Editable = True Then
            'enable move lines
            mnuMoveLines.Enabled = True
        Else
            'disable move lines
            mnuMoveLines.Enabled = False
        End If

        'to represent when disable is enabled - change the back and border color of pnlItems and pnlDiscount
        pnlItems.BackColor = grpItem.BackColor
        ' By default both panels take the group box color, so they blend in. Only audit and delete
        ' modes highlight one panel in silver with a black border.
        pnlItems.BorderColor = grpItem.BackColor
        pnlDiscount.BackColor = grpItem.BackColor
        pnlDiscount.BorderColor = grpItem.BackColor
        ' In those modes the highlighted panel shows which area is being edited: the discount
        ' panel in discount mode, otherwise the items panel.
        If Me.Mode = DATA_FORM_MODE.AUDIT_MODE Or Me.Mode = DATA_FORM_MODE.DELETE_MODE Then
            If Me.DiscountMode = True Then
                'discount mode
                pnlItems.BackColor = grpItem.BackColor
                pnlItems.BorderColor = grpItem.BackColor
                pnlDiscount.BackColor = Color.Silver
                pnlDiscount.BorderColor = Color.Black
            Else
                'not discount mode
                pnlItems.BackColor = Color.Silver
                pnlItems.BorderColor = Color.Black
                pnlDiscount.BackColor = grpItem.BackColor
                pnlDiscount.BorderColor = grpItem.BackColor
            End If
        End If

        'Add: OK to Copy
        If UserSecurityManager.USERSEC_PXSTORES.UseOKToCopy = True Then
            'Shows the field.
            mnuOKToCopy.Visible = True
            ' OK to Copy appears only when the store setting UseOKToCopy is on, and once shown it
            ' is disabled in program mode.
            tsbOKToCopy.Visible = True

            'If Me.Mode = DATA_FORM_MODE.PROGRAM_MODE
            If Me.Mode = DATA_FORM_MODE.PROGRAM_MODE Then
                'Disables the field.
                mnuOKToCopy.Enabled = False
                tsbOKToCopy.Enabled = False
            Else
                'Enables the field.
                mnuOKToCopy.Enabled = True
                tsbOKToCopy.Enabled = True
            End If
        Else
            'Hides the field.
            mnuOKToCopy.Visible = False
            tsbOKToCopy.Visible = False
        End If

        'update dialog
        Refresh()
    End Sub

#Region "Font Resize"

    ''' <summary>
    ''' Applies the font, size and positions that match the size code in frmChangeItemDesc and the
    ''' configured DescriptionLength, then checks the matching size menu item. When _ViewSizeIs125
    ''' is set it widens the box to fit the measured text and shifts the box and labels. Any
    ''' exception is swallowed, so the layout may be only partly applied.
    ''' </summary>
    Private Sub ResizeDescriptionField()
        Try
            'sets the frmChangeItemDesc size to the FontSize saved in datasettings and choosen by user
            txtDesc.Font = GetCommentFontSize(frmChangeItemDesc)
            txtDesc.Size = GetCommentSize(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmChangeItemDesc)
            lblLinesRemaining.Location = GetLinesRemainingLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmChangeItemDesc)
            lblDescription.Location = GetDescLabelLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmChangeItemDesc)
            txtDesc.Location = GetDescriptionLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmChangeItemDesc)
            ' Only the codes "1", "2" and "3" are handled; any other value leaves the menu checks
            ' as they were.
            Select Case frmChangeItemDesc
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
            ' The inner Try keeps a failure in the 125 adjustment from undoing the base layout set
            ' above.
            Try
                If _ViewSizeIs125 Then
                    Select Case frmChangeItemDesc
                        Case "1"
                            Dim varDescLength As Integer
                            varDescLength = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
                            ' A run of DescriptionLength zeros is measured in the box's current
                            ' font to get a width for one full line.
                            Dim TestString As String = New String("0"c, varDescLength) 'used to calculate the text width

                            Dim stdFontHeight As Integer

                            ' measure the string 
                            Dim stringSize As SizeF
                            ' The Using block disposes the Graphics object after measuring.
                            Using g As Graphics = txtDesc.CreateGraphics()
                                stringSize = g.MeasureString(TestString, txtDesc.Font)
                            End Using
                            ' stdFontHeight holds the measured width rounded up, not a height. For
                            ' example, a measured width of 280.3 becomes 281.
                            stdFontHeight = CInt(Math.Ceiling(stringSize.Width))

                            ' The padding shrinks as lines get longer under size code "1": a
                            ' length of 40 adds 6 pixels, 55 adds 2, and 60 or more adds none.
                            If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 50 Then
                                ' allow space for padding
                                txtDesc.Width = stdFontHeight + 6
                            ElseIf UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 59 Then
                                txtDesc.Width = stdFontHeight + 2
                            Else
                                txtDesc.Width = stdFontHeight
                            End If

                            'puts the text box description in the new location
                            txtDesc.Location = New Point(txtDesc.Location.X + 30, txtDesc.Location.Y + 30)
                            'puts the label in the new location
                            lblDescription.Location = New Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
                            'puts the lines remaining label in the new location
                            lblLinesRemaining.Location = New Point(lblLinesRemaining.Location.X + 45, lblDescription.Location.Y)
                        Case "2"
                            Dim varDescLength As Integer
                            varDescLength = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
                            Dim TestString As String = New String("0"c, varDescLength) 'used to calculate the text width


                            Dim stdFontHeight As Integer
                            ' measure the string 
                            Dim stringSize As SizeF
                            Using g As Graphics = txtDesc.CreateGraphics()
                                stringSize = g.MeasureString(TestString, txtDesc.Font)
                            End Using
                            stdFontHeight = CInt(Math.Ceiling(stringSize.Width))

                            ' Size code "2" adds 15 pixels below a length of 50 and 10 from 50 up,
                            ' and moves the box 40 right and the lines-remaining label 80 right.
                            If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 50 Then
                                ' allow space for padding
                                txtDesc.Width = stdFontHeight + 15
                            Else
                                txtDesc.Width = stdFontHeight + 10
                            End If

                            'puts the text box description in the new location
                            txtDesc.Location = New Point(txtDesc.Location.X + 40, txtDesc.Location.Y + 30)
                            'puts the label in the new location
                            lblDescription.Location = New Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
                            'puts the lines remaining label in the new location
                            lblLinesRemaining.Location = New Point(lblLinesRemaining.Location.X + 80, lblDescription.Location.Y)

                        Case "3"
                            Dim varDescLength As Integer
                            varDescLength = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
                            Dim TestString As String = New String("0"c, varDescLength) 'used to calculate the text width


                            Dim stdFontHeight As Integer
                            ' measure the string 
                            Dim stringSize As SizeF
                            Using g As Graphics = txtDesc.CreateGraphics()
                                stringSize = g.MeasureString(TestString, txtDesc.Font)
                            End Using
                            stdFontHeight = CInt(Math.Ceiling(stringSize.Width))

                            ' Size code "3" always adds 15 pixels and moves the box down only,
                            ' leaving its X unchanged.
                            txtDesc.Width = stdFontHeight + 15

                            'puts the text box description in the new location
                            txtDesc.Location = New Point(txtDesc.Location.X, txtDesc.Location.Y + 30)
                            'puts the label in the new location
                            lblDescription.Location = New Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
                            'puts the lines remaining label in the new location
                            lblLinesRemaining.Location = New Point(lblLinesRemaining.Location.X + 80, lblDescription.Location.Y)

                    End Select
                End If
            Catch pex As Exception

            End Try

        Catch ex As Exception
            'do nothing
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The size code must be loaded before ResizeDescriptionField runs, because that method reads
    ''' frmChangeItemDesc; when nothing is stored the code is "1".
    ''' </summary>
    Private Sub LoadSettings()
        'variables to hold the desc box sizes
        frmChangeItemDesc = QSSXDSProxy.SettingValue("GENERAL", "frmChangeItemDesc", "1")

        'set the desc box size on the form
        ResizeDescriptionField()

        'center form
        SaveCustomSettings.LoadFormSettings(Me, 905, 780, "")
    End Sub

    ''' <summary>
    ''' Saves the description size code under GENERAL, then the form layout and the column settings
    ''' of both grids under their own keys.
    ''' </summary>
    Private Sub SaveSettings()
        'used to save chenages to data settings
        QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmChangeItemDesc", frmChangeItemDesc, "frmChangeItemDesc", False)
        ' AddSettingsUpdate only queues the change, and this call writes it, so the two must stay
        ' in this order.
        QSSXDSProxy.UpdateSettings()

        SaveCustomSettings.SaveFormSettings(Me, "")

        ' Each grid is saved under its own key, "frmChangeItemItems" or "frmChangeItemMain", so
        ' the two grids keep separate layouts.
        SaveCustomSettings.SaveGridSettings(grdItems, True, True, True, "frmChangeItemItems")
        SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmChangeItemMain")
    End Sub

End Class
