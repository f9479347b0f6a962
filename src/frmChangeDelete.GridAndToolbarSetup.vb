' Sets up the change/delete form's two grids, its toolbar and menu icons, its status text and its
' override-password check. FormatMainGrid adds a fixed set of columns to grdMain and grdItems and
' only then calls LoadGridSettings for each grid under its own key. CurrentDistRecord is shared
' state: it supplies the account header and the override password. _MySocketProxy.ServerDataType
' decides whether the discount columns show. ValidateOverride sets _booOverrideMode, which the
' rest of the form can read.
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmChangeDelete
    Inherits System.Windows.Forms.Form

#Region "           Declarations                                                "

    ''' <summary>
    ''' Pairs a line identifier, held as text, with a flag marking that line for deletion.
    ''' </summary>
    Private Structure DeleteData
        Public LineNum As String
        Public Delete As Boolean
    End Structure
#End Region


    ''' <summary>
    ''' Columns are added in a fixed order, and grdMain's Name values are set by index, so each
    ''' index below depends on how many columns were added before it.
    ''' </summary>
    Private Sub FormatMainGrid()

        ' Both fonts are 9-point Courier New, a fixed-width face, so digits in the money and
        ' percent columns line up from row to row.
        With grdMain

            'Set formats for each of the columns
            .GridFont = New System.Drawing.Font("Courier New", 9.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New System.Drawing.Font("Courier New", 9.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            ' The grid-level edit flags are on, but every column added below is set ReadOnly, so
            ' no cell in either grid can be typed into directly.
            .Editable = True
            .ReadOnly = False

            ' The row header is fixed at 25 pixels and the user cannot drag it wider.
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            'Sets up the standard columns
            .Columns.Add("Line", "Line")
            ' The lookup key stays "Line" while the header shows "Ln". The header text can change
            ' freely, but code that finds the column by name needs the key.
            .Columns("Line").HeaderText = "Ln"
            .Columns("Line").Width = 30
            .Columns("Line").ReadOnly = True
            .Columns("Line").Visible = True
            .Columns("Line").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Line").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'Adds the account controls
            modGlobal.SetupGridAcct(grdMain, CurrentDistRecord)
            SetUpAccountLookup(internalAcctControl, False)

            .Columns.Add(_AcctCol)
            ' _AcctCol lands at index 1 because only "Line" exists before it. Inserting another
            ' column ahead of it would shift the index, and this Name would then go on the wrong
            ' column.
            .Columns(1).Name = "Account"
            ' If no district was found, the header is the literal "Account". Otherwise it is the
            ' district's AcctTitle, so a title of "Fund" shows "Fund" above the column.
            If Not _booDistrictFound Then
                .Columns(1).HeaderText = "Account"
            Else
                .Columns(1).HeaderText = CurrentDistRecord.AcctTitle
            End If
            .Columns("Account").Width = 418
            .Columns("Account").ReadOnly = True
            .Columns("Account").Visible = True
            .Columns("Account").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Account").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The shared money editor is set just before the item amount column is added: two
            ' decimals, commas on, negatives allowed, no dollar sign, and no zero shown for an
            ' empty value.
            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = True
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True
            .Columns.Add(_ItemAmountCol)
            ' The index is 2 because Line and Account occupy indexes 0 and 1.
            .Columns(2).Name = "ItemAmount"
            .Columns(2).HeaderText = "Item Amount"
            .Columns("ItemAmount").Width = 165
            .Columns("ItemAmount").ReadOnly = True
            .Columns("ItemAmount").Visible = True
            .Columns("ItemAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ItemAmount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' No money settings are set before this percent column; the values set before
            ' ItemAmount are still in force.
            .Columns.Add(_ItemPercentCol)
            .Columns(3).Name = "ItemPercent"
            .Columns(3).HeaderText = "Item Percent"
            .Columns("ItemPercent").Width = 165
            .Columns("ItemPercent").ReadOnly = True
            .Columns("ItemPercent").Visible = True
            .Columns("ItemPercent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ItemPercent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The same money settings as before ItemAmount are applied again ahead of the Amount
            ' column.
            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = True
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True
            .Columns.Add(_AmountCol)
            ' The index is 4 after Line, Account, ItemAmount and ItemPercent. Percent follows at
            ' index 5.
            .Columns(4).Name = "Amount"
            .Columns(4).HeaderText = "Amount"
            .Columns("Amount").Width = 165
            .Columns("Amount").ReadOnly = True
            .Columns("Amount").Visible = True
            .Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add(_PercentCol)
            .Columns(5).Name = "Percent"
            .Columns(5).HeaderText = "Percent"
            .Columns("Percent").Width = 165
            .Columns("Percent").ReadOnly = True
            .Columns("Percent").Visible = True
            .Columns("Percent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Percent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        End With
        ' This runs only after all six grdMain columns exist, so stored settings can be matched to
        ' columns by name. Its key differs from the items grid's key, so the two grids' layouts
        ' are kept apart.
        LoadGridSettings(grdMain, True, True, False, "frmChangeDeleteMain")

        ' grdItems gets no font assignment here, unlike grdMain, so it keeps its own default
        ' fonts.
        With grdItems

            'Set formats for each of the columns

            .Editable = True
            .ReadOnly = False

            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            'Sets up the standard columns
            .Columns.Add("Item", "Item")
            .Columns("Item").HeaderText = "Item"
            .Columns("Item").Width = 38
            .Columns("Item").ReadOnly = True
            .Columns("Item").Visible = True
            .Columns("Item").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Item").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Delete, Print and Split are narrow, centred, read-only columns.
            .Columns.Add("Delete", "Delete")
            .Columns("Delete").HeaderText = "Delete"
            .Columns("Delete").Width = 45
            .Columns("Delete").ReadOnly = True
            .Columns("Delete").Visible = True
            .Columns("Delete").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Delete").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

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

            ' The keys "Unit Cost" and "Total Cost" contain a space, and any lookup must match
            ' them exactly, space included.
            .Columns.Add("Unit Cost", "Unit Cost")
            .Columns("Unit Cost").HeaderText = "Unit Cost"
            .Columns("Unit Cost").Width = 120
            .Columns("Unit Cost").ReadOnly = True
            .Columns("Unit Cost").Visible = True
            .Columns("Unit Cost").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Unit Cost").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Total Cost", "Total Cost")
            .Columns("Total Cost").HeaderText = "Total Cost"
            .Columns("Total Cost").Width = 120
            .Columns("Total Cost").ReadOnly = True
            .Columns("Total Cost").Visible = True
            .Columns("Total Cost").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Total Cost").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Tax", "Tax")
            .Columns("Tax").HeaderText = "Tax"
            .Columns("Tax").Width = 35
            .Columns("Tax").ReadOnly = True
            .Columns("Tax").Visible = True
            .Columns("Tax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Tax").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft


            ' The key is "Stock" while the header shows "Stock#", so lookups use "Stock".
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

            ' DF, DP and DA are each created whatever the server type; only their Visible flag
            ' depends on it, so lookups by name still succeed when they are hidden.
            .Columns.Add("DF", "DF")
            .Columns("DF").HeaderText = "DF"
            .Columns("DF").Width = 25
            .Columns("DF").ReadOnly = True

            ' The server type is trimmed before it is compared, so a padded value such as "MPE  "
            ' still hides the column. Any other value, such as "ABC", shows it.
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then
                .Columns("DF").Visible = False
            Else
                .Columns("DF").Visible = True
            End If

            .Columns("DF").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("DF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("DP", "DP")
            ' The key "DP" shows the header "Disc%", and the key "DA" below shows "Disc Amt".
            .Columns("DP").HeaderText = "Disc%"
            .Columns("DP").Width = 60
            .Columns("DP").ReadOnly = True
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then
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
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then
                .Columns("DA").Visible = False
            Else
                .Columns("DA").Visible = True
            End If
            .Columns("DA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' ItemPointer is created hidden, so it can carry a value in each row without being
            ' shown; its width matters only if it is made visible.
            .Columns.Add("ItemPointer", "ItemPointer")
            .Columns("ItemPointer").HeaderText = "ItemPointer"
            .Columns("ItemPointer").Width = 120
            .Columns("ItemPointer").ReadOnly = True
            .Columns("ItemPointer").Visible = False
            .Columns("ItemPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ItemPointer").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With
        ' The items grid's layout is loaded under its own key, after its last column has been
        ' added.
        LoadGridSettings(grdItems, True, True, False, "frmChangeDeleteItems")


    End Sub

    ''' <summary>
    ''' Display status bar messages
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <remarks></remarks>
    Private Sub DisplayStatus(ByVal msg As String)
        ' The status label's text is replaced, not appended to, so only the latest message shows.
        Me.tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' The tooltips name function keys, but those keys are not bound here. Icons are fetched by
    ''' name and converted to bitmaps for the buttons. The four navigation buttons get no key in
    ''' their tooltips.
    ''' </summary>
    Private Sub SetupToolbar()
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbExit.ToolTipText = "Close [F12]"
        tsbExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbDeleteItem.ToolTipText = "Delete Item [F4]"
        tsbDeleteItem.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap

        tsbDeleteAll.ToolTipText = "Delete All [F7]"
        tsbDeleteAll.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERSCLOSE24_D").ToBitmap
        tsbClearAll.ToolTipText = "Clear All [F8]"
        tsbClearAll.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap


        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsbNext.ToolTipText = "Next"
        tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbLast.ToolTipText = "Last"
        tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap

        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbGridOutput.ToolTipText = "Grid Output - Shift + F11 "
        tsbGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
    End Sub

    ''' <summary>
    ''' The menu items reuse the toolbar's icon names for the same commands, so each command looks
    ''' the same in both places. The navigation and grid output items get images but no tooltips.
    ''' </summary>
    Private Sub SetupMenuIcons()
        ' The form's own icon is given the Icon object itself, not a bitmap, because Form.Icon
        ' takes an Icon.
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuDeleteItem.ToolTipText = "Delete Item [F4]"
        mnuDeleteItem.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap

        mnuDeleteAll.ToolTipText = "Delete All [F7]"
        mnuDeleteAll.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERSCLOSE24_D").ToBitmap
        mnuClearAll.ToolTipText = "Clear All [F8]"
        mnuClearAll.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap


        mnuFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        mnuNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        mnuPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        mnuLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
    End Sub

    ''' <summary>
    ''' The password is read from frmOverridePassword after PromptForPassword returns, then compared
    ''' with the district's stored override password.
    ''' </summary>
    Private Sub ValidateOverride(ByVal alert As Boolean)

        frmOverridePassword.PromptForPassword(Me)
        Dim strEnterOverride As String
        Dim strDistrictOverride As String
        strEnterOverride = frmOverridePassword.Password
        strDistrictOverride = CurrentDistRecord.OveridePwd
        ' This assigns on every call, so a wrong password sets _booOverrideMode back to False even
        ' if an earlier call had turned it on.
        _booOverrideMode = (strEnterOverride = strDistrictOverride)
        If (_booOverrideMode) Then
            ' The mode panel changes only on success; for example, if CStr(_Mode) gives "Change",
            ' it reads "Change - Override Mode". On failure the panel text is left as it was.
            _SSManager.DataAccessModePanel.Text = CStr(_Mode) & " - " & "Override Mode"
        End If

        ' With alert False, the caller can test _booOverrideMode without a message. The critical
        ' message box appears only when alert is True and the password did not match.
        If alert = True Then
            If Not _booOverrideMode Then
                MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Delete Item")
            End If
        End If

    End Sub

End Class
