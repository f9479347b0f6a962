' Manages the item form's grid behaviour, its description line limit and its item-to-item
' navigation. Changing the split type switches which amount and percent columns in grdMain are
' shown and which are editable. Edits to txtDesc are wrapped into fixed-width lines in
' _strHoldArray, and the count is checked against _BlankLines. Navigation buttons, menu items, a
' double-click in grdItems and Ctrl key presses all set ItemPointer and then call LoadRequisition
' followed by EnableDisableFields. The line-limit rollback depends on txtDesc_KeyPress saving the
' old text into _HoldtxtNote before TextChanged runs.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI


Imports ZalvaLio.CommonCode
Imports QSSNETBase
Imports ZalvaLio.Common

Partial Public Class frmChangeMergeItem
    Inherits System.Windows.Forms.Form

#Region "Events"

    ''' <summary>
    ''' "SD" shows ItemAmount and "SP" shows ItemPercent, and the shown column is editable unless
    ''' the form is in display mode. Any other value hides both and shows Amount and Percent, all
    ''' read-only. The form is marked dirty on every index change, including changes made in code,
    ''' and EnableDisableFields runs even when an exception is swallowed.
    ''' </summary>
    Private Sub cboSplit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSplit.SelectedIndexChanged
        _IsDirty = True
        Try
            ' When SelectedValue is Nothing this call throws, so control jumps to the empty Catch
            ' and no column settings change.
            cboSplit.SelectedValue.ToString()
            If cboSplit.SelectedValue.ToString() = "SD" Then
                grdMain.Columns("ItemAmount").Visible = True
                grdMain.Columns("ItemPercent").Visible = False
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.modeDisplay Then
                    grdMain.Columns("ItemAmount").ReadOnly = True
                    grdMain.Columns("ItemPercent").ReadOnly = True
                Else
                    grdMain.Columns("ItemAmount").ReadOnly = False
                    grdMain.Columns("ItemPercent").ReadOnly = True
                End If
                grdMain.Columns("Amount").Visible = True
                grdMain.Columns("Percent").Visible = False

            ElseIf cboSplit.SelectedValue.ToString() = "SP" Then
                grdMain.Columns("ItemAmount").Visible = False
                grdMain.Columns("ItemPercent").Visible = True
                If Mode = TELTANOREnumerations.DATA_FORM_MODE.modeDisplay Then
                    grdMain.Columns("ItemAmount").ReadOnly = True
                    grdMain.Columns("ItemPercent").ReadOnly = True
                Else
                    grdMain.Columns("ItemAmount").ReadOnly = True
                    grdMain.Columns("ItemPercent").ReadOnly = False
                End If
                grdMain.Columns("Amount").Visible = True
                grdMain.Columns("Percent").Visible = False
            Else
                grdMain.Columns("ItemAmount").Visible = False
                grdMain.Columns("ItemPercent").Visible = False
                grdMain.Columns("Amount").Visible = True
                grdMain.Columns("Percent").Visible = True

                grdMain.Columns("ItemAmount").ReadOnly = True
                grdMain.Columns("ItemPercent").ReadOnly = True
            End If
        Catch ex As Exception

        End Try

        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Writes an "n." label into column 0 of the last row, worked out from RowCount rather than
    ''' from e.RowIndex. For example, with 3 rows, row index 2 gets "3.".
    ''' </summary>
    Private Sub grdMain_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grdMain.RowsAdded
        Try
            Dim rIndex As Integer

            rIndex = grdMain.RowCount

            grdMain.SetCellValue(0, rIndex - 1, rIndex & ".")
            EnableDisableFields()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' KeyPress fires before the keystroke changes the text, so _HoldtxtNote holds the last text
    ''' that was within the limit, and TextChanged can restore it.
    ''' </summary>
    Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        _HoldtxtNote = txtDesc.Text
    End Sub

    Private Sub txtDesc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.TextChanged
        '*****************************************************************
        '*** The following code counts the number of lines of text    ****
        '*** entered, and if too much is entered, displays an          ****
        '*** error message and prevents the extra line entered         ****
        '*****************************************************************
        _IsDirty = True
        ' The wrap width depends on the server data type: MPE wraps at a fixed 36 characters, and
        ' any other type uses the user's configured description length.
        If _MySocketProxy.ServerDataType.Trim = "MPE" Then
            LoadCommentsIntoArrayMPE()
        Else
            LoadCommentsIntoArrayQDBI()
        End If

        ' The lines remaining are _BlankLines minus the wrapped line count (UBound + 1). For
        ' example, _BlankLines = 5 with three wrapped lines shows "2 lines remaining." Empty text
        ' still leaves one array element, so it shows _BlankLines - 1.
        If _BlankLines - (UBound(_strHoldArray) + 1) = 1 Then
            lblLinesRemaining.Text = CStr(_BlankLines - (UBound(_strHoldArray) + 1)) & " line remaining."
        Else
            lblLinesRemaining.Text = CStr(_BlankLines - (UBound(_strHoldArray) + 1)) & " lines remaining."
        End If

        ' During the initial load the count is only displayed, with no rollback and no message.
        If Not _InitialLoad Then
            If _BlankLines - (UBound(_strHoldArray) + 1) < 0 Then
                ' Restoring the saved text raises TextChanged again, which recounts the lines and
                ' refreshes the label for the restored text.
                txtDesc.Text = _HoldtxtNote
                MessageBox.Show("You have exceeded the maximum available lines.", "Change Description", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                _IsDirty = True
            End If
        End If

        EnableDisableFields()
        ''***** End of code for counting lines of text input *************************


    End Sub
#End Region

#Region "Methods"

    Private Sub mnuFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirst.Click, mnuFirst.Click
        GoToFirstItem()
    End Sub

    Private Sub mnuPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click, mnuPrevious.Click
        GoToPreviousItem()
    End Sub

    Private Sub mnuNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNext.Click, mnuNext.Click
        GoToNextItem()
    End Sub

    Private Sub mnuLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLast.Click, mnuLast.Click
        GoToLastItem()
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to CellDoubleClick. A row index of -1 means the
    ''' header was double-clicked, which is ignored.
    ''' </summary>
    Private Sub grdItems_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdItems.CellDoubleClick
        If e.RowIndex <> -1 Then
            GoToSelectedItem()
        End If
    End Sub

    ''' <summary>
    ''' The condition needs Ctrl as the only modifier. Any Ctrl+key other than Ctrl+Enter opens the
    ''' selected item, but only while grdItems is the active control.
    ''' </summary>
    Private Sub frmChangeMergeItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Modifiers = Keys.Control Then
            If e.KeyCode <> Keys.Enter Then
                Try
                    If Me.ActiveControl IsNot grdItems Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try
                GoToSelectedItem()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The gross amount is quantity × unit cost. "G" subtracts the requisition's
    ''' CurrentReq.Discount percent, "P" subtracts txtDiscountPercent, "D" subtracts the typed
    ''' discount amount, and any other flag applies no discount. For example, quantity 4, unit cost
    ''' 25 and flag "P" at 10 gives gross 100, total 90 and a discount amount of 10. A blank or
    ''' non-numeric field makes CDbl throw, and the total becomes "0".
    ''' </summary>
    Private Sub ComputeTotalCost()
        Try
            If cboDiscountFlag.SelectedValue.ToString().Trim() = "G" Then
                txtTotalCost.ClipText = CStr((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) * (CDbl(CurrentReq.Discount) / 100)))
                ' The discount amount is worked back from the total just written, so this line
                ' reads txtTotalCost.Text after the ClipText assignment above.
                txtDiscountAmount.ClipText = CStr(((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - CDbl(txtTotalCost.Text)))
            ElseIf cboDiscountFlag.SelectedValue.ToString().Trim() = "P" Then
                txtTotalCost.ClipText = CStr((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - (CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text) * (CDbl(txtDiscountPercent.Text) / 100)))
                txtDiscountAmount.ClipText = CStr(((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - CDbl(txtTotalCost.Text)))
            ElseIf cboDiscountFlag.SelectedValue.ToString().Trim() = "D" Then
                txtTotalCost.ClipText = CStr((CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text)) - CDbl(txtDiscountAmount.Text))
            Else
                txtTotalCost.ClipText = CStr(CDbl(txtQuantity.Text) * CDbl(txtUnitCost.Text))
            End If
        Catch ex As Exception
            txtTotalCost.ClipText = "0"

        End Try

    End Sub

    ''' <summary>
    ''' Only add mode presets cboTax, from the user's PresetApprovalFlag, and only when that flag is
    ''' not blank. A value the combo rejects is swallowed, which leaves the current selection.
    ''' </summary>
    Private Sub LoadDefaultValues()
        If Mode = TELTANOREnumerations.DATA_FORM_MODE.modeAdd Then
            If _USERSEC_PXENCM.PresetApprovalFlag.Trim() <> "" Then
                Try
                    cboTax.SelectedValue = _USERSEC_PXENCM.PresetApprovalFlag
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting cboSplit to "" can raise cboSplit_SelectedIndexChanged, which sets _IsDirty and
    ''' resets the column visibility.
    ''' </summary>
    Private Sub ClearFieldsForDisplayLine()
        Try
            With Me
                .cboSplit.SelectedValue = ""
                .txtQuantity.Text = ""
                .txtUnit.Text = ""
                .txtUnitCost.Text = ""
                .txtTotalCost.Text = "0.00"
                .cboTax.SelectedValue = ""
                .txtStockNum.Text = ""
                .cboFA.SelectedValue = ""
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds _strHoldArray from txtDesc at a width of 36 characters. LF characters are skipped,
    ''' and a CR ends the current line unless it falls within the last two characters, so a trailing
    ''' CRLF adds no line. When the 37th character arrives, the line breaks after its last space and
    ''' the rest is carried to the next line. With no space, the line is cut at 36 and the 37th
    ''' character is carried.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayMPE()
        Dim strHold As String = txtDesc.Text
        Dim MaxLine2 As Integer
        Dim MaxLine As Integer

        Dim i As Integer
        Dim SpacePos As Integer

        Dim Character As String
        Dim Holder As String
        Dim OverFlow As String
        Dim CRLFFound As Boolean

        Character = ""
        Holder = ""
        OverFlow = ""
        CRLFFound = False
        MaxLine = 0
        ' The array is reset to one empty element, so UBound is 0 even for empty text, and callers
        ' count lines as UBound + 1.
        ReDim _strHoldArray(0)
        _strHoldArray(0) = ""

        For i = 1 To Len(strHold)
            Character = Mid(strHold, i, 1)
            If Character = Chr(13) Then
                If Len(strHold) - i > 1 Then CRLFFound = True
            ElseIf Character = Chr(10) Then
                'do nothing
            Else
                Holder = Holder & Character
                MaxLine = MaxLine + 1
            End If

            OverFlow = ""
            If MaxLine > 36 Then
                SpacePos = InStrRev(Holder, " ")
                If SpacePos = 0 Then
                    OverFlow = Mid(Holder, 37, 1)
                    Holder = Mid(Holder, 1, 36)
                    CRLFFound = True
                Else
                    ' The carried piece runs from after the space to the 37th character. For
                    ' example, with the last space at 30, Mid(Holder, 31, 7) is carried and Holder
                    ' keeps characters 1 to 30, space included.
                    OverFlow = Mid(Holder, SpacePos + 1, 37 - SpacePos)
                    Holder = Mid(Holder, 1, SpacePos)
                    CRLFFound = True
                End If
            End If

            If CRLFFound = True Then
                ReDim Preserve _strHoldArray(MaxLine2)
                _strHoldArray(MaxLine2) = Holder

                MaxLine2 = MaxLine2 + 1      'increment line counter
                MaxLine = 0     'reset char counter
                CRLFFound = False  'reset bool variable
                Holder = ""
            End If

            ' A carried piece that is only whitespace is dropped rather than starting the next
            ' line.
            If OverFlow.Trim() <> "" Then
                Holder = OverFlow
                MaxLine = Len(OverFlow)      'reset char counter
            End If

        Next

        ' The unfinished last line is added only if it holds non-blank text.
        If Holder.Trim() <> "" Then
            ReDim Preserve _strHoldArray(MaxLine2)
            _strHoldArray(MaxLine2) = Holder
            MaxLine2 = MaxLine2 + 1      'increment line counter
        End If

        '*** End of New Comment Entry check ***************************************
    End Sub

    ''' <summary>
    ''' Uses the same wrapping algorithm as LoadCommentsIntoArrayMPE, but takes the width from the
    ''' user's description-length setting instead of 36.
    ''' </summary>
    Private Sub LoadCommentsIntoArrayQDBI()
        Dim strHold As String = txtDesc.Text
        Dim MaxLine2 As Integer
        Dim MaxLine As Integer
        Dim i As Integer
        Dim SpacePos As Integer

        Dim Character As String
        Dim Holder As String
        Dim OverFlow As String
        Dim CRLFFound As Boolean
        Dim MaxCharactersPerLine As Integer

        Character = ""
        Holder = ""
        OverFlow = ""
        CRLFFound = False
        MaxLine = 0
        ReDim _strHoldArray(0)
        _strHoldArray(0) = ""
        ' The width is read on every call, so each keystroke uses the current setting.
        MaxCharactersPerLine = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength


        For i = 1 To Len(strHold)
            Character = Mid(strHold, i, 1)
            If Character = Chr(13) Then
                If Len(strHold) - i > 1 Then CRLFFound = True
            ElseIf Character = Chr(10) Then
                'do nothing
            Else
                Holder = Holder & Character
                MaxLine = MaxLine + 1
            End If

            OverFlow = ""
            If MaxLine > MaxCharactersPerLine Then
                SpacePos = InStrRev(Holder, " ")
                If SpacePos = 0 Then
                    OverFlow = Mid(Holder, MaxCharactersPerLine + 1, 1)
                    Holder = Mid(Holder, 1, MaxCharactersPerLine)
                    CRLFFound = True
                Else
                    OverFlow = Mid(Holder, SpacePos + 1, MaxCharactersPerLine + 1 - SpacePos)
                    Holder = Mid(Holder, 1, SpacePos)
                    CRLFFound = True
                End If
            End If

            If CRLFFound = True Then
                ReDim Preserve _strHoldArray(MaxLine2)
                _strHoldArray(MaxLine2) = Holder

                MaxLine2 = MaxLine2 + 1      'increment line counter
                MaxLine = 0     'reset char counter
                CRLFFound = False  'reset bool variable
                Holder = ""
            End If

            If OverFlow.Trim() <> "" Then
                Holder = OverFlow
                MaxLine = Len(OverFlow)      'reset char counter
            End If

        Next

        If Holder.Trim() <> "" Then
            ReDim Preserve _strHoldArray(MaxLine2)
            _strHoldArray(MaxLine2) = Holder
            MaxLine2 = MaxLine2 + 1      'increment line counter
        End If

        '*** End of New Comment Entry check ***************************************

    End Sub

#End Region

    ''' <summary>
    ''' First and last come from the requisition's FirstValidItem and LastValidItem, not from the
    ''' grid's row order.
    ''' </summary>
    Private Sub GoToFirstItem()
        ItemPointer = CurrentReq.FirstValidItem
        LoadRequisition()
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Finds the grid row of the current item, steps back one row and stops at row 0. Column 13 of
    ''' grdItems holds the item number used as ItemPointer. On the first row the same item is
    ''' reloaded.
    ''' </summary>
    Private Sub GoToPreviousItem()
        Dim rowIndex As Integer

        rowIndex = FindRowForItemInGrid(ItemPointer)
        rowIndex = rowIndex - 1
        If rowIndex < 0 Then rowIndex = 0
        ItemPointer = CInt(grdItems.GetCellValue(13, rowIndex))
        LoadRequisition()
        EnableDisableFields()

    End Sub

    Private Sub GoToNextItem()
        Dim rowIndex As Integer

        rowIndex = FindRowForItemInGrid(ItemPointer)
        rowIndex = rowIndex + 1
        ' Past the last row, the index falls back to the current row, so the same item is
        ' reloaded.
        If rowIndex > grdItems.RowCount - 1 Then rowIndex = rowIndex - 1
        ItemPointer = CInt(grdItems.GetCellValue(13, rowIndex))
        LoadRequisition()
        EnableDisableFields()

    End Sub

    Private Sub GoToLastItem()
        ItemPointer = CurrentReq.LastValidItem
        LoadRequisition()
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Reads the item number from column 13 of the current grid row. If that fails, ItemPointer is
    ''' left unchanged and nothing is reloaded.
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

End Class
