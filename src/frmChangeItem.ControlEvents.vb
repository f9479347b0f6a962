' Event handlers for an item-editing form. Almost every field change sets _IsDirty and calls
' EnableDisableFields, and Validated events call ComputeTotalCost, so totals are refreshed only
' after a field is left. The _IsDirty flag is then checked when the form closes and when the user
' moves to another item, which prompts a save or calls CommitData first. Other helpers fill item
' fields from a stores lookup by stock number and spread the total cost over the account grid by
' class percentages. A further helper expands message codes typed after a special character in the
' description.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetControls
Imports TELTANORSystem.TELTANORSocketClasses

Partial Public Class frmChangeItem
  Inherits System.Windows.Forms.Form

#Region " Fields "

#End Region

#Region " Methods "

  Private Sub frmChangeItem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    Dim Response As DialogResult
    ' Without unsaved changes the form closes with no prompt, and SaveSettings still runs.
    If _IsDirty Then
      Response = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
      Select Case Response
        Case Windows.Forms.DialogResult.Cancel
          ' Setting e.Cancel keeps the form open, and Exit Sub skips SaveSettings because the form
          ' is not closing.
          e.Cancel = True
          Exit Sub
        Case Windows.Forms.DialogResult.Yes
          ' If the save fails, the form stays open so the edits are not lost.
          If Not SaveData() Then
            e.Cancel = True
            Exit Sub
          End If
        Case Windows.Forms.DialogResult.No
          ' On No, the entry at ItemPointer is removed from CurrentCO when the default indexer
          ' reports it, so the discarded edit is not left behind.
          If CurrentCO(Me.ItemPointer) Then
            CurrentCO.DeleteItem(Me.ItemPointer)
          End If
      End Select
    End If
    SaveSettings()

  End Sub

  Private Sub mnuOverridePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOverridePassword.Click
    ValidateOverride(True)
  End Sub

  Private Sub mnuMoveLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveLines.Click

    ' Toggles focus between the description box and the print combo. Focus errors are ignored.
    If Me.ActiveControl.Name = Me.txtDesc.Name Then
      ' focus to next form's object
      Try
        Me.cboPrint.Focus()
      Catch ex As Exception

      End Try
    Else
      Try
        Me.txtDesc.Focus()
      Catch ex As Exception

      End Try
    End If

  End Sub

  Private Sub mnuSmall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSmall.Click
    ' Stores the chosen size code before ResizeDescriptionField is called.
    frmChangeItemDesc = "1"
    ResizeDescriptionField()
  End Sub

  Private Sub mnuMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMedium.Click
    frmChangeItemDesc = "2"
    ResizeDescriptionField()
  End Sub

  Private Sub mnuLarge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLarge.Click
    frmChangeItemDesc = "3"
    ResizeDescriptionField()
  End Sub

  Private Sub txtUnit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnit.TextChanged
    _IsDirty = True
    EnableDisableFields()
  End Sub

  Private Sub txtUnitCost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnitCost.TextChanged
    _IsDirty = True
    EnableDisableFields()
  End Sub

  Private Sub cboTax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTax.SelectedIndexChanged
    _IsDirty = True
    EnableDisableFields()
  End Sub

  Private Sub txtStockNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStockNum.TextChanged
    _IsDirty = True
    EnableDisableFields()
  End Sub

  Private Sub cboFA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFA.SelectedIndexChanged
    _IsDirty = True
    EnableDisableFields()
  End Sub

  Private Sub txtDiscountPercent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscountPercent.TextChanged
    _IsDirty = True
    EnableDisableFields()
  End Sub

  Private Sub txtDiscountAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscountAmount.TextChanged
    _IsDirty = True
    EnableDisableFields()
  End Sub

  Private Sub txtQuantity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQuantity.TextChanged
    _IsDirty = True
    EnableDisableFields()
  End Sub

  Private Sub mnuEditDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditDiscount.Click

    ' Flips discount mode. EnableDisableFields runs before the Focus calls, so the control being
    ' focused already has the state for the new mode.
    If Me.DiscountMode Then
      Me.DiscountMode = False
    Else
      Me.DiscountMode = True
    End If
    EnableDisableFields()
    If Me.DiscountMode Then
      Try
        Me.cboDiscountFlag.Focus()
      Catch ex As Exception

      End Try

    Else
      Try
        Me.cboPrint.Focus()
      Catch ex As Exception

      End Try

    End If

  End Sub

  Private Sub mnuProcessDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProcessDesc.Click
    Try
      ' Runs the expansion twice. After the first pass, any codes that came in with the expanded
      ' text, and any code that was not found (its special character is put back), are seen again
      ' on the second pass.
      ProcessMessage()
      ProcessMessage()
    Catch ex As Exception

    End Try

  End Sub

  Private Sub cboDiscountFlag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDiscountFlag.SelectedIndexChanged
    Dim strDiscountFlag As String

    _IsDirty = True
    strDiscountFlag = ""
    Try
      ' If there is no selection, the flag stays empty and none of the resets below apply.
      strDiscountFlag = Me.cboDiscountFlag.SelectedValue.ToString.Trim
    Catch ex As Exception

    End Try

    ' Flags N, P and D zero both discount fields. Flag G copies CurrentCO.Discount into the
    ' percent field and leaves the amount as it is. Each case recomputes the total.
    If strDiscountFlag = "N" Then
      Me.txtDiscountAmount.ClipText = "0.00"
      Me.txtDiscountPercent.ClipText = "0.00"
      ComputeTotalCost()
    End If

    If strDiscountFlag = "G" Then
      Me.txtDiscountPercent.ClipText = Me.CurrentCO.Discount
      ComputeTotalCost()
    End If

    If strDiscountFlag = "P" Then
      Me.txtDiscountAmount.ClipText = "0.00"
      Me.txtDiscountPercent.ClipText = "0.00"
      ComputeTotalCost()
    End If

    If strDiscountFlag = "D" Then
      Me.txtDiscountAmount.ClipText = "0.00"
      Me.txtDiscountPercent.ClipText = "0.00"
      ComputeTotalCost()
    End If

    EnableDisableFields()

  End Sub

  Private Sub cboDiscountFlag_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDiscountFlag.SelectedValueChanged

    ComputeTotalCost()

  End Sub

  ''' <summary>
  ''' The Validated handlers recompute the total only once the field has passed validation and lost
  ''' focus. The TextChanged handlers only mark the form dirty.
  ''' </summary>
  Private Sub txtDiscountAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountAmount.Validated

    ComputeTotalCost()

  End Sub

  Private Sub txtDiscountPercent_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountPercent.Validated

    ComputeTotalCost()

  End Sub

  Private Sub txtQuantity_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuantity.Validated

    ComputeTotalCost()

  End Sub

  Private Sub txtUnitCost_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnitCost.Validated

    ComputeTotalCost()

  End Sub

  Private Sub txtStockNum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtStockNum.Validating

    If Me.txtStockNum.Text.Trim <> "" Then
      ' Pads a non-blank stock number with zeros to six characters, for example "123" becomes
      ' "000123". This is done before the lookup, so it matches the "000000" check in
      ' GetStoresInformation.
      Me.txtStockNum.Text = Me.txtStockNum.Text.PadLeft(6, "0"c)
    End If

    ' The lookup runs automatically only when stores are enabled and UseOKToCopy is off. Otherwise
    ' the user starts it from the OK-to-copy menu or button.
    If UserSecurityManager.USERSEC_PXSTORES.StoresEnabled AndAlso Not UserSecurityManager.USERSEC_PXSTORES.UseOKToCopy Then
      GetStoresInformation()

    End If

  End Sub

  Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click

    ' A wait cursor means a save is already running, so repeated clicks are ignored. The Finally
    ' block always restores the cursor, even when SaveData throws.
    If Me.Cursor <> Cursors.WaitCursor Then
      Try
        Me.Cursor = Cursors.WaitCursor
        SaveData()
      Catch ex As Exception
      Finally
        Me.Cursor = Cursors.Default
      End Try
    End If
  End Sub

  Private Sub cboPrint_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPrint.SelectedIndexChanged
    Dim strPrintValue As String

    _IsDirty = True
    strPrintValue = ""
    Try
      ' An empty selection leaves the value blank, so neither branch below runs.
      strPrintValue = Me.cboPrint.SelectedValue.ToString
    Catch ex As Exception

    End Try

    If strPrintValue = "D" Or strPrintValue = "N" Then
      ClearFieldsForDisplayLine()
    End If

    If strPrintValue = "S" Then
      ' Print value S fills a shipping line: quantity 1, no stock number, no tax, FA or discount.
      ' Each assignment fires that field's own change handler, which also marks the form dirty.
      Me.txtQuantity.ClipText = "1"
      Me.txtUnit.Text = ""
      Me.txtDesc.Text = "Shipping/Handling"
      Me.txtStockNum.Text = ""
      Me.cboTax.SelectedValue = "N"
      Me.cboFA.SelectedValue = "N"
      Me.cboDiscountFlag.SelectedValue = "N"
      Me.txtDiscountAmount.ClipText = "0.0"
      Me.txtDiscountPercent.ClipText = "0.0"
    End If
    EnableDisableFields()

  End Sub

  Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbExit.Click, mnuExit.Click
    Me.Close()
  End Sub

  Private Sub mnuGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridOutput.Click, tsbGridOutput.Click
    _frmSelectGrid = New frmSelectGrid

    Try
      ' The dialog sets strGridOutput, which is read after it closes. "Accounts" exports grdMain,
      ' "Items" exports grdItems, and any other value does nothing.
      _frmSelectGrid.ShowDialog(Me)
    Catch ex As Exception

    End Try
    _frmSelectGrid.Dispose()

    If strGridOutput = "Accounts" Then
      grdMain.OutputGrid()
    End If

    If strGridOutput = "Items" Then
      grdItems.OutputGrid()
    End If

  End Sub

  Private Sub tsbPrintScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click

    TELTANORFormPrinter.PrintForm(Me, True, True)

  End Sub

  Private Sub cboSplit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSplit.SelectedIndexChanged
    ' used by ProgramDevelopers to see if programs modifications for split were correct

    _IsDirty = True
    Try
      Dim strSplit As String = Me.cboSplit.SelectedValue.ToString
      ' SD shows ItemAmount and SP shows ItemPercent. Each is editable only when Mode is not 0.
      ' Any other split code shows Amount and Percent and locks both item columns. Only SD fills
      ' in default amounts.
      If Me.cboSplit.SelectedValue.ToString = "SD" Then
        Me.grdMain.Columns("ItemAmount").Visible = True
        Me.grdMain.Columns("ItemPercent").Visible = False
        If Me.Mode = 0 Then
          Me.grdMain.Columns("ItemAmount").ReadOnly = True
          Me.grdMain.Columns("ItemPercent").ReadOnly = True
        Else
          Me.grdMain.Columns("ItemAmount").ReadOnly = False
          Me.grdMain.Columns("ItemPercent").ReadOnly = True
        End If
        Me.grdMain.Columns("Amount").Visible = True
        Me.grdMain.Columns("Percent").Visible = False
        TryToDefaultAmounts()
      ElseIf Me.cboSplit.SelectedValue.ToString = "SP" Then
        Me.grdMain.Columns("ItemAmount").Visible = False
        Me.grdMain.Columns("ItemPercent").Visible = True
        If Me.Mode = 0 Then
          Me.grdMain.Columns("ItemAmount").ReadOnly = True
          Me.grdMain.Columns("ItemPercent").ReadOnly = True
        Else
          Me.grdMain.Columns("ItemAmount").ReadOnly = True
          Me.grdMain.Columns("ItemPercent").ReadOnly = False
        End If
        Me.grdMain.Columns("Amount").Visible = True
        Me.grdMain.Columns("Percent").Visible = False
      Else
        Me.grdMain.Columns("ItemAmount").Visible = False
        Me.grdMain.Columns("ItemPercent").Visible = False
        Me.grdMain.Columns("Amount").Visible = True
        Me.grdMain.Columns("Percent").Visible = True
        Me.grdMain.Columns("ItemAmount").ReadOnly = True
        Me.grdMain.Columns("ItemPercent").ReadOnly = True
      End If
    Catch ex As Exception

    End Try
    EnableDisableFields()

  End Sub

  Private Sub grdMain_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMain.CellValueChanged
    ' While the grid is first being filled, value changes do not count as user edits.
    If Not _InitialLoad Then
      _IsDirty = True
      EnableDisableFields()
    End If

  End Sub

  Private Sub grdMain_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grdMain.RowsAdded
    Dim RowCount As Integer

    Try
      RowCount = Me.grdMain.RowCount
      ' Writes a row number into column 0 of the last row. For example, when the third row is
      ' added its first cell becomes "3.".
      Me.grdMain.SetCellValue(0, RowCount - 1, RowCount & ".")
      EnableDisableFields()
    Catch ex As Exception

    End Try

  End Sub

  Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
    ' Saves the text as it was before the keystroke, so TextChanged can put it back when the line
    ' limit is exceeded.
    Me._HoldtxtNote = Me.txtDesc.Text
  End Sub

  Private Sub txtDesc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.TextChanged
    _IsDirty = True
    ' Rebuilds _strHoldArray from the description. Which loader runs depends on the server data
    ' type.
    If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
      LoadCommentsIntoArrayMPE()
    Else
      LoadCommentsIntoArrayQDBI()
    End If

    ' Remaining lines are _BlankLines minus the element count of _strHoldArray. For example, 10
    ' allowed with 9 in use shows "1 line remaining."
    If _BlankLines - (UBound(_strHoldArray) + 1) = 1 Then
      lblLinesRemaining.Text = CStr(_BlankLines - (UBound(_strHoldArray) + 1)) & " line remaining."
    Else
      lblLinesRemaining.Text = CStr(_BlankLines - (UBound(_strHoldArray) + 1)) & " lines remaining."
    End If

    If Not _InitialLoad Then
      If (_BlankLines - (UBound(_strHoldArray) + 1)) < 0 Then
        ' Putting the old text back raises TextChanged again, which recounts the lines and updates
        ' the label from the restored text.
        Me.txtDesc.Text = _HoldtxtNote
        MessageBox.Show("You have exceeded the maximum available lines.", "Edit Item", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Else
        _IsDirty = True
      End If
    End If

    EnableDisableFields()

  End Sub

  Private Sub mnuFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFirst.Click, tsbFirst.Click
    ' OrElse calls CommitData only when there are unsaved changes. Navigation is blocked if the
    ' commit returns False. The Previous, Next, Last and grid-selection handlers use the same
    ' rule.
    If Not _IsDirty OrElse CommitData() Then
      GoToFirstItem()
    End If
  End Sub

  Private Sub mnuPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrevious.Click, tsbPrevious.Click
    If Not _IsDirty OrElse CommitData() Then
      GoToPreviousItem()
    End If
  End Sub

  Private Sub mnuNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNext.Click, tsbNext.Click
    If Not _IsDirty OrElse CommitData() Then
      GoToNextItem()
    End If
  End Sub

  Private Sub mnuLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbLast.Click, mnuLast.Click
    If Not _IsDirty OrElse CommitData() Then
      GoToLastItem()
    End If
  End Sub

  Private Sub grdItems_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdItems.CellDoubleClick
    ' Header clicks (row -1) and show-only mode are ignored.
    If e.RowIndex <> -1 AndAlso Me.Mode <> DATA_FORM_MODE.DATA_SHOW Then
      If Not _IsDirty OrElse CommitData() Then
        GoToSelectedItem()
      End If
    End If
  End Sub

  Private Sub frmChangeItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    ' Control-Enter bypasses edit validation and allows user to change the selected object on the main grid.

    If Me.Mode <> DATA_FORM_MODE.DATA_SHOW AndAlso e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.Enter Then
      Try
        ' Ctrl+Enter only acts when the items grid has focus. An error while reading the active
        ' control also ends the handler.
        If Me.ActiveControl IsNot Me.grdItems Then ' Ignore this if the control key caused and error in the user control
          Exit Sub
        End If
      Catch
        Exit Sub
      End Try
      If Not _IsDirty OrElse CommitData() Then
        GoToSelectedItem()
      End If
    End If
  End Sub

  Private Sub mnuOKToCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOKToCopy.Click, tsbOKToCopy.Click
    GetStoresInformation()
  End Sub

  Private Sub TryToDefaultAmounts()
    ' This subroutine is called when the split code selected
    ' or the amount box loses focus if split code is "D"

    Try
      Dim Total, AmountTotal As Decimal
      Total = 0
      AmountTotal = 0
      '*** Get the Total Cost
      Try
        ' A total that cannot be read as a number leaves Total at 0.
        Total = CDec(Me.txtTotalCost.Text)
      Catch ex As Exception
        ' It just doesn't default
      End Try

      Try
        For i As Integer = 0 To UBound(CurrentCO.AccountClassInfo)
          Dim itemamount As Decimal = 0
          ' Each account gets Total times its Percent, rounded to cents with midpoint values
          ' rounded away from zero. For example, 10.00 split three ways at 33.33% gives 3.33 each,
          ' 9.99 in all.
          itemamount = Math.Round(Total * CDec(CurrentCO.AccountClassInfo(i).Percent * 0.01), 2, MidpointRounding.AwayFromZero)
          grdMain.SetCellValue(2, i, itemamount.ToString)
          'Accumulating the itemamount in amount grid to validate.
          AmountTotal = AmountTotal + itemamount
        Next
      Catch ex As Exception

      End Try

      'If difference between total amt and grid amt fix add to last line.
      If Total <> AmountTotal Then
        Dim lastLineAmount As Decimal = CDec(grdMain.GetCellValue(2, Me.grdMain.RowCount - 1))
        lastLineAmount = lastLineAmount + (Total - AmountTotal)
        grdMain.SetCellValue(2, Me.grdMain.RowCount - 1, lastLineAmount.ToString)
      End If


    Catch ex As Exception

    End Try

  End Sub

  Private Function GetStoresInformation() As String

    ' Blank or all-zero stock numbers skip the lookup. The function always returns an empty
    ' string, so callers use it only for its side effects.
    If Me.txtStockNum.Text.Trim = "" Then
      Return ""
    End If
    If Me.txtStockNum.Text = "000000" Then
      ' This should be a misc item
      Return ""
    End If
    ' GetStoresInformation verifies warehouse called as warehouse, not as customer
    Dim CI As Requisition.StoresInfo = CurrentCO.GetStoresInfo(Me.txtStockNum.Text, CurrentCO.Warehouse(False))
    ' A result with no District is treated as a failed lookup. Its ErrorText is shown and the
    ' fields are left unchanged.
    If IsNothing(CI.District) Then
      DisplayStatus(CI.ErrorText)
      Return ""
    End If
    If UserSecurityManager.USERSEC_PXSTORES.UseDescription Then
      ' The description is cut to 36 characters. If the extended description is also enabled, it
      ' replaces this text.
      Me.txtDesc.Text = Mid(CI.ItemDesc, 1, 36).Trim
    End If
    If UserSecurityManager.USERSEC_PXSTORES.UseExtenedDesc Then
      Dim STRTemp As String = ""
      Try
        If Not IsNothing(CI.ExpandedDesc) Then
          ' The lines of the extended description are joined with no separator.
          For i As Integer = 0 To UBound(CI.ExpandedDesc)
            If STRTemp = "" Then
              STRTemp = STRTemp & CI.ExpandedDesc(i)
            Else
              STRTemp = STRTemp & CI.ExpandedDesc(i)
            End If
          Next
        End If
      Catch ex As Exception

      End Try
      Me.txtDesc.Text = STRTemp
    End If
    If UserSecurityManager.USERSEC_PXSTORES.UseItemPrice Then
      Me.txtUnit.Text = CI.UnitIssue.Trim
      Me.txtUnitCost.Text = CI.Price.Trim
    End If
    ' The total is recomputed even when no option changed a field.
    ComputeTotalCost()
    Return ""

  End Function

  Private Function ProcessMessage() As String
    'at the beginning of the process all messages poped over
    'over then return.
    Dim strSaveDesc As String
    Dim strMessage() As String
    Dim i As Integer
    Dim strMessageId As String
    Dim strMessageTxt As String
    Dim strFound As Boolean
    Dim intret As Integer
    Dim intret2 As Integer
    Dim intret3 As Integer
    Dim intTest As Integer
    Dim EX As Exception
    Dim strFilterString As String
    Dim dvFilters As DataView
    Dim dr As DataRowView
    Dim intLength As Integer

    ' Runs only when a special character is configured and the description is not blank. Otherwise
    ' the text is left as it is.
    If Not _
     (_USERSEC_PXENCM.SpecialTextCharacter.Trim = "") AndAlso
     Not (Me.txtDesc.Text.Trim = "") Then
      ' Splits on the special character, so element 0 is the text before the first marker and each
      ' later element begins with a code.
      strMessage = Me.txtDesc.Text.Split(CChar(_USERSEC_PXENCM.SpecialTextCharacter))
      i = 0
      ' A space is added to the last piece before the loop. The final character of that piece is
      ' removed again after the loop.
      strMessage(UBound(strMessage)) &= " "
      For i = 0 To UBound(strMessage)
        If Not i = 0 Then
          strMessageId = ""
          strMessageTxt = ""
          Try
            ' The code ends at the earliest carriage return, line feed or space found. If none is
            ' found, it runs to the end of the piece. For example, "A1 now " gives the code "A1".
            intret = InStr(strMessage(i), Chr(13), CompareMethod.Binary)
            intret2 = InStr(strMessage(i), Chr(10), CompareMethod.Binary)
            intret3 = InStr(strMessage(i), " ", CompareMethod.Binary)
            intTest = Len(strMessage(i)) + 1
            If intret3 Then
              intTest = intret3
            End If
            If intret < intTest And intret Then
              intTest = intret
            End If
            If intret2 < intTest And intret2 Then
              intTest = intret2
            End If
            strMessageId = Mid(strMessage(i), 1, intTest - 1)
          Catch EX
          End Try
          strFound = False
          If Not strMessageId.Trim = "" Then
            ' Single quotes are doubled so the code can be used inside the DataView filter string.
            strFilterString = ("MsgID = " & "'" & strMessageId.Replace("'", "''") & "'")
            dvFilters = New DataView(_dtMessages, strFilterString, "MsgID", DataViewRowState.CurrentRows)
            If Not dvFilters.Count = 0 Then
              strFound = True
              ' If several rows match, the text of the last one is used.
              For Each dr In dvFilters
                strMessageTxt = dr("Text").ToString
              Next
            End If
          End If
          If strFound Then
            ' A found code is replaced by its text: "A1 now " with text "Hello" becomes "Hello now
            ' ". A code that is not found gets its special character back, so that part of the
            ' text is unchanged.
            strMessage(i) = Mid(strMessage(i), Len(strMessageId) + 1)
            strMessage(i) = strMessageTxt & strMessage(i)
          Else
            strMessage(i) = _USERSEC_PXENCM.SpecialTextCharacter & strMessage(i)
          End If
        End If
      Next i
      Try
        intLength = Len(strMessage(UBound(strMessage)))
        intLength = intLength - 1
        ' Removes the final character of the last piece. For example, "#A1 now" with A1 set to
        ' "Hello" ends as "Hello now".
        strMessage(UBound(strMessage)) = Mid(strMessage(UBound(strMessage)), 1, intLength)
      Catch EX
      End Try
      strSaveDesc = String.Join("", strMessage)
      Me.txtDesc.Text = strSaveDesc
    End If
    Return ""

  End Function

#End Region

End Class
