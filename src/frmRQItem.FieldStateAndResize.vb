' Sets which item-editing commands and fields on this form are enabled, editable, visible or
' tabbable, and lays out the description box. EnableDisableFields rebuilds that state on each call
' from shared form state: Mode, _IsDirty, DiscountMode, ItemPointer, CurrentReq, the print and
' split selections, and user security flags. Its blocks run in a fixed order, and later ones
' override earlier ones. LoadSettings reads the stored description size choice into frmRQItemDesc
' before calling ResizeDescriptionField, which turns that choice and the configured description
' length into a font, size and positions. SaveSettings writes the choice back, together with the
' form and grid layouts.
Option Strict Off
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.BasicControls
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Partial Public Class frmRQItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each property is assigned outright rather than toggled, so the method can be called after
    ''' any change to mode, item, selection or dirty state and always yields the same result for the
    ''' same inputs. Block order matters: read-only locking, then print-based unlocking, then
    ''' split-based grid tabbing, then DiscountMode overrides, and finally Move Lines, which reads
    ''' the description's final editability.
    ''' </summary>
    Private Sub EnableDisableFields()
        ' With no items displayed, the dirty flag is cleared, so the commit commands below end up
        ' disabled and Add is offered instead of Save and Add.
        If CurrentReq.ItemDisplayedCount = 0 Then _IsDirty = False

        ' The totals, the rate and the item number are never Tab targets, whatever the mode.
        txtSubTax.TabStop = False
        txtRate.TabStop = False
        txtSubTotal.TabStop = False
        txtTotalTax.TabStop = False
        txtGrandTotal.TabStop = False
        txtItem.TabStop = False
        txtTotalCost.TabStop = False

        'CAP-76
        If Mode = DATA_FORM_MODE.FINANCE_MODE Then
            ' Finance mode hides these four toolbar buttons, and every other mode shows them
            ' again, so switching modes in either direction is handled.
            tsbDatePaid.Visible = False
            tsbPrinted.Visible = False
            tsbChangeOrder.Visible = False
            tsbAudit.Visible = False
        Else
            tsbDatePaid.Visible = True
            tsbPrinted.Visible = True
            tsbChangeOrder.Visible = True
            tsbAudit.Visible = True
        End If

        ' The label is reset on every call because the clean-item branch below changes it to
        ' "Main/Save". Without this reset, that shorter label would remain after the item becomes
        ' dirty.
        tsbCommitUpdate.Text = "Save Item/Main/Save"
        mnuCommitUpdate.Text = "Save Item/Main/Save"

        ' Read-only mode disables every commit, add, cancel and edit command outright. In the
        ' other modes, each of these is decided from the dirty flag, item count and current line.
        If Mode = DATA_FORM_MODE.READONLY_MODE Then
            mnuCommit.Enabled = False
            tsbCommit.Enabled = False
            mnuCommitClose.Enabled = False
            tsbCommitClose.Enabled = False
            mnuCommitUpdate.Enabled = False
            tsbCommitUpdate.Enabled = False
            mnuAdd.Enabled = False
            tsbAdd.Enabled = False
            mnuSaveAdd.Enabled = False
            tsbSaveAdd.Enabled = False
            mnuCancel.Enabled = False
            tsbCancel.Enabled = False
            mnuProcessDesc.Enabled = False
            mnuEditDiscount.Enabled = False
        Else
            ' A dirty item enables all three commit commands. A clean item keeps only the update
            ' command enabled and relabels it.
            If _IsDirty Then
                mnuCommit.Enabled = True
                tsbCommit.Enabled = True
                mnuCommitClose.Enabled = True
                tsbCommitClose.Enabled = True
                mnuCommitUpdate.Enabled = True
                tsbCommitUpdate.Enabled = True
            Else
                mnuCommit.Enabled = False
                tsbCommit.Enabled = False
                mnuCommitClose.Enabled = False
                tsbCommitClose.Enabled = False
                mnuCommitUpdate.Enabled = True
                tsbCommitUpdate.Enabled = True
                tsbCommitUpdate.Text = "Main/Save"
                mnuCommitUpdate.Text = "Main/Save"
            End If
            ' The item cap depends on the server data type: for "MPE", Add and Save and Add are
            ' possible only below 99 items, and for any other type only below 200. For example,
            ' with 150 items both commands are off on "MPE" but one stays on elsewhere. Within the
            ' cap, a dirty item offers only Save and Add, and a clean one offers only Add.
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
                If CurrentReq.ItemCount < 99 Then
                    If _IsDirty Then
                        mnuAdd.Enabled = False
                        tsbAdd.Enabled = False
                        mnuSaveAdd.Enabled = True
                        tsbSaveAdd.Enabled = True
                    Else
                        mnuAdd.Enabled = True
                        tsbAdd.Enabled = True
                        mnuSaveAdd.Enabled = False
                        tsbSaveAdd.Enabled = False
                    End If
                Else
                    mnuAdd.Enabled = False
                    tsbAdd.Enabled = False
                    mnuSaveAdd.Enabled = False
                    tsbSaveAdd.Enabled = False
                End If

            Else
                If CurrentReq.ItemCount < 200 Then
                    If _IsDirty Then
                        mnuAdd.Enabled = False
                        tsbAdd.Enabled = False
                        mnuSaveAdd.Enabled = True
                        tsbSaveAdd.Enabled = True
                    Else
                        mnuAdd.Enabled = True
                        tsbAdd.Enabled = True
                        mnuSaveAdd.Enabled = False
                        tsbSaveAdd.Enabled = False
                    End If
                Else
                    mnuAdd.Enabled = False
                    tsbAdd.Enabled = False
                    mnuSaveAdd.Enabled = False
                    tsbSaveAdd.Enabled = False
                End If
            End If
            ' Cancel is offered only when the current line can still be canceled (added and not
            ' committed, LineCanceled) and is not at position 0. Any other line never enables it.
            If CurrentReq.Item(ItemPointer).LineCanceled Then
                If ItemPointer = 0 Then
                    mnuCancel.Enabled = False
                    tsbCancel.Enabled = False
                Else
                    mnuCancel.Enabled = True
                    tsbCancel.Enabled = True
                End If
            Else
                mnuCancel.Enabled = False
                tsbCancel.Enabled = False
            End If


            'we are only allowing data processing if they have a special text character
            If _USERSEC_PXENCM.SpecialTextCharacter.Trim <> "" Then
                mnuProcessDesc.Enabled = True
            Else
                mnuProcessDesc.Enabled = False
            End If
            'and always for discount
            mnuEditDiscount.Enabled = True
        End If


        ' Read-only mode locks every entry field and takes it out of the tab order. The blocks at
        ' 199 and 302 skip read-only mode, but the DiscountMode block further down does not test
        ' Mode, so it can still make the three discount fields editable here.
        If Mode = DATA_FORM_MODE.READONLY_MODE Then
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
        ' Each pair is cleared first and then enabled only if items exist and the pointer is not
        ' at the first valid item (for First and Previous) or the last valid item (for Next and
        ' Last). Then, for example, on a one-item request where that item is both first and last,
        ' all four stay off.
        mnuFirst.Enabled = False
        tsbFirst.Enabled = False
        mnuPrevious.Enabled = False
        tsbPrevious.Enabled = False
        If CurrentReq.ItemCount > 0 AndAlso ItemPointer <> CurrentReq.FirstValidItem Then
            mnuFirst.Enabled = True
            tsbFirst.Enabled = True
            mnuPrevious.Enabled = True
            tsbPrevious.Enabled = True
        End If
        mnuNext.Enabled = False
        tsbNext.Enabled = False
        mnuLast.Enabled = False
        tsbLast.Enabled = False
        If CurrentReq.ItemCount > 0 AndAlso ItemPointer <> CurrentReq.LastValidItem Then
            mnuNext.Enabled = True
            tsbNext.Enabled = True
            mnuLast.Enabled = True
            tsbLast.Enabled = True
        End If
        ' A current line that can still be canceled disables all four navigation commands. This
        ' check must come after the First/Last checks, or they would turn the commands back on.
        If CurrentReq.Item(ItemPointer).LineCanceled Then
            mnuFirst.Enabled = False
            tsbFirst.Enabled = False
            mnuPrevious.Enabled = False
            tsbPrevious.Enabled = False
            mnuNext.Enabled = False
            tsbNext.Enabled = False
            mnuLast.Enabled = False
            tsbLast.Enabled = False
        End If
        ' In editable modes, the print selection decides which line fields open. "Y" opens full
        ' line entry, "S" opens only the split and unit cost fields, and any other value locks
        ' them all. The description and print fields stay editable in every case.
        If Mode <> DATA_FORM_MODE.READONLY_MODE Then
            cboPrint.Editable = True
            txtDesc.Editable = True
            cboPrint.TabStop = True
            txtDesc.TabStop = True
            ' When the print combo has no selection, reading SelectedValue throws. The catch then
            ' leaves this empty, which falls into the lock-all branch.
            Dim Splitvalue2 As String = ""
            Try
                Splitvalue2 = CStr(cboPrint.SelectedValue.ToString)
            Catch ex As Exception

            End Try
            If Splitvalue2 = "Y" Then
                cboSplit.Editable = True
                txtQuantity.Editable = True
                txtUnit.Editable = True
                txtUnitCost.Editable = True
                ' The tax combo is editable and tabbable only when _TaxDefault is "B"; otherwise
                ' it stays locked even on a full entry line.
                If _TaxDefault = "B" Then
                    cboTax.Editable = True
                Else
                    cboTax.Editable = False
                End If
                txtStockNum.Editable = True
                cboFA.Editable = True
                cboDiscountFlag.Editable = True
                ' This second assignment overrides the one above it, so the discount flag ends up
                ' locked on this path. Discount fields open only through DiscountMode below.
                cboDiscountFlag.Editable = False
                txtDiscountPercent.Editable = False
                txtDiscountAmount.Editable = False
                cboSplit.TabStop = True
                txtQuantity.TabStop = True
                txtUnit.TabStop = True
                txtUnitCost.TabStop = True


                If _TaxDefault = "B" Then
                    cboTax.TabStop = True
                Else
                    cboTax.TabStop = False
                End If
                txtStockNum.TabStop = True
                cboFA.TabStop = True
                cboDiscountFlag.TabStop = True
                cboDiscountFlag.TabStop = False
                txtDiscountPercent.TabStop = False
                txtDiscountAmount.TabStop = False

            Else
                If Splitvalue2 = "S" Then
                    cboSplit.Editable = True
                    txtQuantity.Editable = False
                    txtUnit.Editable = False
                    txtUnitCost.Editable = True
                    If _TaxDefault = "B" Then
                        cboTax.Editable = True
                    Else
                        cboTax.Editable = False
                    End If
                    txtStockNum.Editable = False
                    cboFA.Editable = False
                    cboDiscountFlag.Editable = True
                    cboDiscountFlag.Editable = False
                    txtDiscountPercent.Editable = False
                    txtDiscountAmount.Editable = False
                    cboSplit.TabStop = True
                    txtQuantity.TabStop = False
                    txtUnit.TabStop = False
                    txtUnitCost.TabStop = True
                    ' The unconditional True here is overridden by the _TaxDefault check that
                    ' follows, so the tax combo's tab stop matches its editability.
                    cboTax.TabStop = True
                    If _TaxDefault = "B" Then
                        cboTax.TabStop = True
                    Else
                        cboTax.TabStop = False
                    End If
                    txtStockNum.TabStop = False
                    cboFA.TabStop = False
                    cboDiscountFlag.TabStop = True
                    cboDiscountFlag.TabStop = False
                    txtDiscountPercent.TabStop = False
                    txtDiscountAmount.TabStop = False
                Else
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
                End If
            End If
        End If
        ' The grid gets a tab stop only when the split value is "SD" or "SP". If cboSplit has no
        ' selection, ToString throws and the catch leaves the grid at the False just assigned.
        Try
            If Mode <> DATA_FORM_MODE.READONLY_MODE Then
                grdMain.TabStop = False
                If cboSplit.SelectedValue.ToString = "SD" Then
                    grdMain.TabStop = True
                ElseIf cboSplit.SelectedValue.ToString = "SP" Then
                    grdMain.TabStop = True
                End If
            End If
        Catch ex As Exception

        End Try

        ' DiscountMode overrides everything above it: only the three discount fields are editable
        ' and tabbable, and all line and description fields are locked. Outside discount mode, the
        ' discount fields are always dropped from the tab order.
        If DiscountMode Then
            cboDiscountFlag.Editable = True
            txtDiscountPercent.Editable = True
            txtDiscountAmount.Editable = True
            cboPrint.Editable = False
            cboSplit.Editable = False
            txtQuantity.Editable = False
            txtUnit.Editable = False
            txtUnitCost.Editable = False
            cboTax.Editable = False
            txtStockNum.Editable = False
            cboFA.Editable = False
            txtDesc.Editable = False

            cboDiscountFlag.TabStop = True
            txtDiscountPercent.TabStop = True
            txtDiscountAmount.TabStop = True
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
            cboDiscountFlag.TabStop = False
            txtDiscountPercent.TabStop = False
            txtDiscountAmount.TabStop = False

        End If

        ' This reads the description's final editability after the DiscountMode override, so Move
        ' Lines is off in read-only and discount modes and on otherwise.
        If txtDesc.Editable = True Then
            mnuMoveLines.Enabled = True
        Else
            mnuMoveLines.Enabled = False
        End If

        ' Both panels first blend into the group background. In open or vendor mode, the panel
        ' currently being edited (discount in DiscountMode, items otherwise) is then highlighted
        ' in silver with a black border.
        pnlItems.BackColor = grpItem.BackColor
        pnlItems.BorderColor = grpItem.BackColor
        pnlDiscount.BackColor = grpItem.BackColor
        pnlDiscount.BorderColor = grpItem.BackColor

        If Mode = DATA_FORM_MODE.OPEN_MODE Or Mode = DATA_FORM_MODE.VENDOR_MODE Then
            If DiscountMode = True Then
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
        ' The OK-to-copy commands appear only when the store security setting enables them, and
        ' then they are enabled in every mode except read-only.
        If UserSecurityManager.USERSEC_PXSTORES.UseOKToCopy Then
            mnuOKToCopy.Visible = True
            tsbOKToCopy.Visible = True
            If Mode = DATA_FORM_MODE.READONLY_MODE Then
                mnuOKToCopy.Enabled = False
                tsbOKToCopy.Enabled = False
            Else
                mnuOKToCopy.Enabled = True
                tsbOKToCopy.Enabled = True
            End If
        Else
            mnuOKToCopy.Visible = False
            tsbOKToCopy.Visible = False
        End If

        ' Forces an immediate repaint so the new colors and enabled states show at once.
        Me.Refresh()


    End Sub

    ''' <summary>
    ''' frmRQItemDesc selects small, medium or large ("1", "2", "3"). The helper functions derive
    ''' font, size and positions from that choice and the configured description length, and the
    ''' menu check marks mirror the choice. Any other value leaves the check marks as they were. The
    ''' outer Try discards any failure, so a layout step that throws leaves the steps before it
    ''' applied.
    ''' </summary>
    Private Sub ResizeDescriptionField()
        Dim i As Integer
        Try
            txtDesc.Font = GetCommentFontSize(frmRQItemDesc)
            txtDesc.Size = GetCommentSize(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmRQItemDesc)
            lblLinesRemaining.Location = GetLinesRemainingLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmRQItemDesc)
            lblDescription.Location = GetDescLabelLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmRQItemDesc)
            ' Locations are reset from the helper functions on every call. Because of this, the
            ' 125% offsets added below start from the same base each time and do not pile up over
            ' repeated calls.
            txtDesc.Location = GetDescriptionLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, frmRQItemDesc)

            Select Case frmRQItemDesc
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

            Try
                ' At the 125% view size, the width is recomputed by measuring a row of
                ' DescriptionLength zeros in the current font, and the controls are then shifted.
                ' For small: under 50 characters, 6 pixels are added; from 50 to 58, 2; from 59
                ' up, none. For example, a length of 40 gives the measured width plus 6.
                If _ViewSizeIs125 = True Then

                    Select Case frmRQItemDesc
                        Case "1"
                            i = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
                            Dim aa1 As New String("0"c, i)
                            Dim g As Graphics = txtDesc.CreateGraphics()
                            Dim s As SizeF
                            s = g.MeasureString(aa1, txtDesc.Font)
                            g.Dispose()
                            Dim stringWidth As New Integer
                            ' Rounding the measured float width up ensures the box is never
                            ' narrower than the text.
                            stringWidth = CType(Math.Ceiling(s.Width), Integer)
                            If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 50 Then
                                txtDesc.Width = stringWidth + 6
                            Else
                                If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 59 Then
                                    txtDesc.Width = stringWidth + 2
                                Else
                                    txtDesc.Width = stringWidth
                                End If
                            End If
                            txtDesc.Location = New System.Drawing.Point(txtDesc.Location.X + 30, txtDesc.Location.Y + 30)
                            ' The label is aligned to the description box's new X and moved 25
                            ' pixels below its previous Y. The lines-remaining label then takes
                            ' that same Y, so both labels stay on one row.
                            lblDescription.Location = New System.Drawing.Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
                            lblLinesRemaining.Location = New System.Drawing.Point(lblLinesRemaining.Location.X + 45, lblDescription.Location.Y)

                        Case "2"
                            i = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
                            Dim aa1 As New String("0"c, i)
                            Dim g As Graphics = txtDesc.CreateGraphics()
                            Dim s As SizeF
                            s = g.MeasureString(aa1, txtDesc.Font)
                            g.Dispose()
                            Dim stringWidth As New Integer
                            stringWidth = CType(Math.Ceiling(s.Width), Integer)
                            If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 50 Then
                                ' Medium pads 15 pixels under 50 characters and 10 from 50 up. It
                                ' also shifts further right than small (40 instead of 30) and
                                ' moves the lines-remaining label 80 pixels instead of 45.
                                txtDesc.Width = stringWidth + 15
                            Else
                                txtDesc.Width = stringWidth + 10
                            End If
                            txtDesc.Location = New System.Drawing.Point(txtDesc.Location.X + 40, txtDesc.Location.Y + 30)
                            lblDescription.Location = New System.Drawing.Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
                            lblLinesRemaining.Location = New System.Drawing.Point(lblLinesRemaining.Location.X + 80, lblDescription.Location.Y)
                        Case "3"
                            i = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
                            Dim aa1 As New String("0"c, i)
                            Dim g As Graphics = txtDesc.CreateGraphics()
                            Dim s As SizeF
                            s = g.MeasureString(aa1, txtDesc.Font)
                            g.Dispose()
                            Dim stringWidth As New Integer
                            stringWidth = CType(Math.Ceiling(s.Width), Integer)
                            ' Large always pads 15 pixels and, unlike the other sizes, keeps the
                            ' box's X and moves it only down.
                            txtDesc.Width = stringWidth + 15
                            txtDesc.Location = New System.Drawing.Point(txtDesc.Location.X, txtDesc.Location.Y + 30)
                            lblDescription.Location = New System.Drawing.Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
                            lblLinesRemaining.Location = New System.Drawing.Point(lblLinesRemaining.Location.X + 80, lblDescription.Location.Y)
                    End Select

                End If
            Catch

            End Try
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' The stored choice is read from the GENERAL section with "1" as the default, so
    ''' ResizeDescriptionField always receives a value on first use. It must be read before that
    ''' call because the layout depends on it.
    ''' </summary>
    Private Sub LoadSettings()

        frmRQItemDesc = QSSXDSProxy.SettingValue("GENERAL", "frmRQItemDesc", "1")
        ResizeDescriptionField()


        ' Restores the saved form geometry after the description layout is set.
        SaveCustomSettings.LoadFormSettings(Me, 905, 780, "")
    End Sub
    ''' <summary>
    ''' The size choice is only queued by AddSettingsUpdate and is written when UpdateSettings runs,
    ''' so the two calls must stay in this order.
    ''' </summary>
    Private Sub SaveSettings()

        QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmRQItemDesc", frmRQItemDesc, "frmRQItemDesc", False)
        QSSXDSProxy.UpdateSettings()
        SaveCustomSettings.SaveFormSettings(Me, "")
        ' The two grids are saved under separate keys, so each keeps its own column layout
        ' independently of the other.
        SaveCustomSettings.SaveGridSettings(grdItems, True, True, True, "frmRQItemItems")
        SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmRQItemMain")
    End Sub


End Class
