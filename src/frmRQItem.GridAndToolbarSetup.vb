' Builds the columns of the two grids on this form, sets toolbar and menu icons and tooltips,
' shows status text, and opens a preview window from the menu. FormatMainGrid adds grdMain's
' columns in a fixed order (Ln, Account, ItemAmount, ItemPercent, Amount, Percent), then grdItems'
' columns. Each grid is passed to SaveCustomSettings.LoadGridSettings under its own key only after
' all of its columns exist. SetupToolbar and SetupMenuIcons pull their images by name from
' TELTANORGlobal.GetTELTANORIcon and share the same icon names for matching commands. The preview
' handler uses the form's CurrentReq.
#Region "Imports statements"

Imports TELTANORSystem.GUI.Controls
Imports System.Windows.Forms

#End Region

Partial Public Class frmRQItem
    Inherits System.Windows.Forms.Form

#Region "Form-level methodes"

    ''' <summary>
    ''' Several grdMain columns are renamed through a numeric index right after being added. This
    ''' relies on each Columns.Add appending directly after the previous column: Line goes in first,
    ''' so _AcctCol lands at 1, _ItemAmountCol at 2, _ItemPercentCol at 3, _AmountCol at 4 and
    ''' _PercentCol at 5. Inserting or reordering an Add shifts these indices, and the wrong column
    ''' would be renamed. grdItems columns are looked up by name only.
    ''' </summary>
    Private Sub FormatMainGrid()

        With Me.grdMain
            ' grdMain uses the same 9-point Courier New for cells and headers. grdItems below is
            ' given no font here.
            .GridFont = New System.Drawing.Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New System.Drawing.Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            ' Editing is enabled at grid level, but every column added to this grid is then set
            ' ReadOnly. As a result, no cell in grdMain can be typed into through these settings.
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            ' With resizing disabled, the row header stays at the 25 pixels set just above.
            .RowHeadersWidthSizeMode = Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            ' Users may drag columns into a new display order. Later lookups by name or index
            ' still find the same column objects, because DisplayIndex is separate from
            ' Columns(n).
            .AllowUserToOrderColumns = True

            ' The column is added with name and header "Line", then its header is shortened to
            ' "Ln". The name "Line" is what later lookups use.
            .Columns.Add("Line", "Line")
            .Columns("Line").HeaderText = "Ln"
            .Columns("Line").Width = 30
            .Columns("Line").ReadOnly = True
            .Columns("Line").Visible = True
            .Columns("Line").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Line").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Programmatic sort mode means clicking the Ln header does not sort the rows by
            ' itself. Any sorting must be done in code.
            .Columns("Line").SortMode = DataGridViewColumnSortMode.Programmatic

            'Accts
            SetupGridAcct(Me.grdMain, CurrentDistRecord)
            Call modGlobal.SetUpAccountLookup(Me.internalAcctControl, False)
            ' The account column is a prebuilt field (_AcctCol) rather than a plain text column.
            ' It must be added before the index-1 rename below.
            .Columns.Add(Me._AcctCol)
            .Columns(1).Name = "Account"
            ' The header falls back to the plain word "Account" when no district was found.
            ' Otherwise it shows CurrentDistRecord.AcctTitle. SetupGridAcct above receives
            ' CurrentDistRecord in both cases.
            If Not _booDistrictFound Then
                .Columns(1).HeaderText = "Account"
            Else
                .Columns(1).HeaderText = CurrentDistRecord.AcctTitle
            End If

            ' At 418 pixels, Account is by far the widest column in grdMain.
            .Columns("Account").Width = 418
            .Columns("Account").ReadOnly = True
            .Columns("Account").Visible = True
            .Columns("Account").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Account").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Currency Column
            Me.grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            ' These GlobalMoneyTextBox settings are set before the money columns are added: no
            ' dollar sign, commas, two decimal places, negatives allowed, and no zero shown for an
            ' empty value.
            Me.grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            Me.grdMain.GlobalMoneyTextBox.DisplayCommas = True
            Me.grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            Me.grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True

            'Item Amount
            .Columns.Add(Me._ItemAmountCol)
            ' _ItemAmountCol is expected at index 2, right after Account. Renaming it here gives
            ' it the name "ItemAmount", which the following lines rely on.
            .Columns(2).Name = "ItemAmount"
            .Columns(2).HeaderText = "Item Amount"
            .Columns("ItemAmount").Width = 165
            .Columns("ItemAmount").ReadOnly = True
            .Columns("ItemAmount").Visible = True
            .Columns("ItemAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ItemAmount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Item Percent
            .Columns.Add(Me._ItemPercentCol)
            ' _ItemPercentCol is expected at index 3. It gets the same width and right alignment
            ' as ItemAmount.
            .Columns(3).Name = "ItemPercent"
            .Columns(3).HeaderText = "Item Percent"
            .Columns("ItemPercent").Width = 165
            .Columns("ItemPercent").ReadOnly = True
            .Columns("ItemPercent").Visible = True
            .Columns("ItemPercent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ItemPercent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The same five GlobalMoneyTextBox values are set again with identical settings.
            ' Amount and Percent are therefore added under the same money formatting as ItemAmount
            ' and ItemPercent.
            Me.grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            Me.grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            Me.grdMain.GlobalMoneyTextBox.DisplayCommas = True
            Me.grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            Me.grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True

            ' Amount
            .Columns.Add(Me._AmountCol)
            ' _AmountCol is expected at index 4 and is renamed "Amount" before the name-based
            ' settings that follow.
            .Columns(4).Name = "Amount"
            .Columns(4).HeaderText = "Amount"
            .Columns("Amount").Width = 165
            .Columns("Amount").ReadOnly = True
            .Columns("Amount").Visible = True
            .Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Percent

            .Columns.Add(Me._PercentCol)
            ' _PercentCol is expected at index 5. With all six columns in place, the initial
            ' widths add up to 30 + 418 + 4 × 165 = 1108 pixels, or 1133 with the 25-pixel row
            ' header, before LoadGridSettings is called.
            .Columns(5).Name = "Percent"
            .Columns(5).HeaderText = "Percent"
            .Columns("Percent").Width = 165
            .Columns("Percent").ReadOnly = True
            .Columns("Percent").Visible = True
            .Columns("Percent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Percent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        ' Database Define one-time
        Call TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(Me.grdMain, True, True, False, "frmRQItemMain")

        ' grdItems is built only from plain text columns added by name and header text. No index
        ' is used here, so adding or moving a column does not break the other name lookups.
        With Me.grdItems
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            ' Every grdItems column is set ReadOnly in the same way as in grdMain, while the grid
            ' itself stays Editable.
            .Columns.Add("Item", "Item")
            .Columns("Item").HeaderText = "Item"
            .Columns("Item").Width = 38
            .Columns("Item").ReadOnly = True
            .Columns("Item").Visible = True
            .Columns("Item").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Item").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Print", "Print")
            .Columns("Print").HeaderText = "Print"
            .Columns("Print").Width = 45
            .Columns("Print").ReadOnly = True
            .Columns("Print").Visible = True
            .Columns("Print").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Print").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Split", "Split")
            .Columns("Split").HeaderText = "Split"
            .Columns("Split").Width = 45
            .Columns("Split").ReadOnly = True
            .Columns("Split").Visible = True
            .Columns("Split").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Split").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Quantity values are right-aligned, while their header stays left-aligned like every
            ' header in grdItems.
            .Columns.Add("Quantity", "Quantity")
            .Columns("Quantity").HeaderText = "Quantity"
            .Columns("Quantity").Width = 65
            .Columns("Quantity").ReadOnly = True
            .Columns("Quantity").Visible = True
            .Columns("Quantity").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Quantity").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Unit", "Unit")
            .Columns("Unit").HeaderText = "Unit"
            .Columns("Unit").Width = 45
            .Columns("Unit").ReadOnly = True
            .Columns("Unit").Visible = True
            .Columns("Unit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Unit").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' This column's name contains a space, so any lookup must use "Unit Cost" exactly as
            ' written.
            .Columns.Add("Unit Cost", "Unit Cost")
            .Columns("Unit Cost").HeaderText = "Unit Cost"
            .Columns("Unit Cost").Width = 120
            .Columns("Unit Cost").ReadOnly = True
            .Columns("Unit Cost").Visible = True
            .Columns("Unit Cost").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Unit Cost").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The column name stays "SubTotal" and only the header reads "Sub-Total". The same
            ' split between name and header holds for EstTax, EstTotal, Stock, DP and DA.
            .Columns.Add("SubTotal", "SubTotal")
            .Columns("SubTotal").HeaderText = "Sub-Total"
            .Columns("SubTotal").Width = 120
            .Columns("SubTotal").ReadOnly = True
            .Columns("SubTotal").Visible = True
            .Columns("SubTotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SubTotal").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("EstTax", "EstTax")
            .Columns("EstTax").HeaderText = "Estimated Tax"
            .Columns("EstTax").Width = 120
            .Columns("EstTax").ReadOnly = True
            .Columns("EstTax").Visible = True
            .Columns("EstTax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("EstTax").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("EstTotal", "EstTotal")
            .Columns("EstTotal").HeaderText = "Est. Total w/ Tax"
            .Columns("EstTotal").Width = 120
            .Columns("EstTotal").ReadOnly = True
            .Columns("EstTotal").Visible = True
            .Columns("EstTotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("EstTotal").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Tax is a narrow 35-pixel centered column, next to the right-aligned money columns.
            .Columns.Add("Tax", "Tax")
            .Columns("Tax").HeaderText = "Tax"
            .Columns("Tax").Width = 35
            .Columns("Tax").ReadOnly = True
            .Columns("Tax").Visible = True
            .Columns("Tax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Tax").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Stock", "Stock")
            .Columns("Stock").HeaderText = "Stock#"
            .Columns("Stock").Width = 52
            .Columns("Stock").ReadOnly = True
            .Columns("Stock").Visible = True
            .Columns("Stock").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Stock").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("FA", "FA")
            .Columns("FA").HeaderText = "FA"
            .Columns("FA").Width = 25
            .Columns("FA").ReadOnly = True
            .Columns("FA").Visible = True
            .Columns("FA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("FA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("DF", "DF")
            .Columns("DF").HeaderText = "DF"
            .Columns("DF").Width = 25
            .Columns("DF").ReadOnly = True
            ' ServerDataType is trimmed before comparing, so a padded value such as "MPE " still
            ' counts as MPE and hides DF. The same test is repeated separately for DP and DA.
            If EntryPoint._MySocketProxy.ServerDataType.Trim() = "MPE" Then
                .Columns("DF").Visible = False
            Else
                .Columns("DF").Visible = True
            End If
            .Columns("DF").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("DF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("DP", "DP")
            .Columns("DP").HeaderText = "Disc%"
            .Columns("DP").Width = 60
            .Columns("DP").ReadOnly = True
            ' Disc% is hidden under the same MPE test as DF.
            If EntryPoint._MySocketProxy.ServerDataType.Trim() = "MPE" Then
                .Columns("DP").Visible = False
            Else
                .Columns("DP").Visible = True
            End If
            .Columns("DP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("DA", "DA")
            .Columns("DA").HeaderText = "Disc Amt"
            .Columns("DA").Width = 120
            .Columns("DA").ReadOnly = True
            ' Disc Amt is the third column hidden for MPE. Without MPE, the visible widths total
            ' 1035 pixels. With MPE, DF (25), DP (60) and DA (120) drop out, leaving 830.
            If EntryPoint._MySocketProxy.ServerDataType.Trim() = "MPE" Then
                .Columns("DA").Visible = False
            Else
                .Columns("DA").Visible = True
            End If

            .Columns("DA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' ItemPointer is never shown, but as a grid column its cells can still hold a value
            ' for each row.
            .Columns.Add("ItemPointer", "ItemPointer")
            .Columns("ItemPointer").HeaderText = "ItemPointer"
            .Columns("ItemPointer").Width = 120
            .Columns("ItemPointer").ReadOnly = True
            .Columns("ItemPointer").Visible = False
            .Columns("ItemPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ItemPointer").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With

        ' Database Define one-time
        Call TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(Me.grdItems, True, True, False, "frmRQItemItems")

    End Sub

    ''' <summary>
    ''' Each call replaces whatever status text was there before. Messages do not accumulate.
    ''' </summary>
    Private Sub DisplayStatus(msg As String)
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' Each toolbar button gets a tooltip and an image. The key names in the tooltips, such as [F9]
    ''' or Shift + F8, are text only; nothing in this method binds keys.
    ''' </summary>
    Private Sub SetupToolbar()
        tsbCommit.ToolTipText = "Save Item [F9]"
        ' GetTELTANORIcon returns an Icon, and ToolStrip items take an Image, so each icon is
        ' converted with ToBitmap.
        tsbCommit.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCHECK24").ToBitmap()
        tsbCommitClose.ToolTipText = "Save Item/Main [F2]"
        tsbCommitClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoAssignPO_24").ToBitmap()
        tsbCommitUpdate.ToolTipText = "Save Item/Main/Save [F7]"
        tsbCommitUpdate.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap()
        tsbMain.ToolTipText = "Close [F12]"
        tsbMain.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap()
        tsbFirst.ToolTipText = "First"
        ' ToBitmap written without parentheses is the same call in Visual Basic as ToBitmap().
        tsbFirst.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsbNext.ToolTipText = "Next"
        tsbNext.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap()
        tsbLast.ToolTipText = "Last"
        tsbLast.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap()
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        ' This tooltip names its shortcut without square brackets, unlike most of the others.
        tsbGridOutput.ToolTipText = "Grid Output - Shift + F11 "
        tsbGridOutput.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap()
        tsbAdd.ToolTipText = "Add Item - [F8]"
        tsbAdd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap
        tsbSaveAdd.ToolTipText = "Save Item/Add Item - Shift + F8"
        tsbSaveAdd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoADDROW24").ToBitmap
        tsbCancel.ToolTipText = "Cancel Item - [F10]"
        tsbCancel.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap()
        ' tsbOKToCopy uses the paste icon, matching mnuOKToCopy below.
        tsbOKToCopy.ToolTipText = "OK To Copy Stock Item Information - [F1]"
        tsbOKToCopy.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPASTE24").ToBitmap
    End Sub

    ''' <summary>
    ''' The form icon takes the Icon directly, so no ToBitmap is needed there. The menu items reuse
    ''' the toolbar's icon names for the same commands, for example icoCHECK24 for commit and
    ''' icoFOLDER24 for close.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        mnuCommit.ToolTipText = "Save Item"
        mnuCommit.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCHECK24").ToBitmap()
        mnuCommitClose.ToolTipText = "Save Item/Main"
        mnuCommitClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoAssignPO_24").ToBitmap()
        mnuCommitUpdate.ToolTipText = "Save Item/Main/Save"
        mnuCommitUpdate.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap()
        ' Only mnuExit and mnuPrint carry key hints in their tooltips. The other menu tooltips
        ' omit them.
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap()
        ' mnuFirst, mnuNext, mnuPrevious, mnuLast and mnuGridOutput get images but no tooltip
        ' text.
        mnuFirst.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap()
        mnuNext.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap()
        mnuPrevious.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap()
        mnuLast.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap()
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuGridOutput.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap()
        mnuAdd.ToolTipText = "Add Item"
        mnuAdd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap
        mnuSaveAdd.ToolTipText = "Save Item/Add Item"
        mnuSaveAdd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoADDROW24").ToBitmap
        mnuCancel.ToolTipText = "Cancel Item"
        mnuCancel.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap()
        mnuOKToCopy.ToolTipText = "OK To Copy Stock Item Information"
        mnuOKToCopy.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPASTE24").ToBitmap
    End Sub

#End Region

#Region "Local Control events"

#Region "Menu events"

    ''' <summary>
    ''' Show opens the preview without blocking, so this form stays usable and each click opens
    ''' another preview window for the same CurrentReq. If anything inside the Try fails, the user
    ''' is shown the error message.
    ''' </summary>
    Private Sub mnuItemPreview_Click(sender As System.Object, e As System.EventArgs) Handles mnuItemPreview.Click
        Try
            ' CurrentReq is passed as the form is constructed, so each preview shows the request
            ' as it was when opened.
            Dim _frmRQItemPreview = New frmRQItemPreview(CurrentReq)
            _frmRQItemPreview.Show()
        Catch ex As Exception
            ' The box shows only the exception message, with this form's title as its caption and
            ' an error icon.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#End Region

End Class
