' Builds the column layouts of the form's two grids, puts icons and tooltips on its toolbar and
' menu, and checks an override password. FormatMainGrid adds every column in a fixed order and
' only then loads each grid's saved layout. CurrentDistRecord supplies the account column header
' and the override password. _MySocketProxy.ServerDataType decides whether the discount columns of
' the items grid are shown. ValidateOverride sets _booOverrideMode and mirrors it in the status
' bar's data access mode panel.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Partial Public Class frmChangeMergeItem
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region


#Region "Private methods"
    Private Sub FormatMainGrid()
        With grdMain
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            ' The column's name stays "Line" while its header shows "Ln", so code that reads cells
            ' must use the name and not the header text.
            .Columns.Add("Line", "Line")
            .Columns("Line").HeaderText = "Ln"
            .Columns("Line").Width = 30
            .Columns("Line").ReadOnly = True
            .Columns("Line").Visible = True
            .Columns("Line").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Line").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Both account setup calls run before _AcctCol is added at index 1.
            SetupGridAcct(grdMain, CurrentDistRecord)

            modGlobal.SetUpAccountLookup(internalAcctControl, False)

            .Columns.Add(_AcctCol)
            .Columns(1).Name = "Account"
            ' When no district record was found, the header falls back to the plain word
            ' "Account". Otherwise it shows the district's own AcctTitle.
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


            'Then set props and setup col
            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            ' These settings go on the grid's single GlobalMoneyTextBox, not on a column. The same
            ' values are set again before the Amount column is added.
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = True
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True '(my global flag)
            ' _ItemAmountCol lands at index 2 only because exactly two columns were added before
            ' it.
            .Columns.Add(_ItemAmountCol)
            .Columns(2).Name = "ItemAmount"
            .Columns(2).HeaderText = "Item Amount"
            .Columns("ItemAmount").Width = 165
            .Columns("ItemAmount").ReadOnly = True
            .Columns("ItemAmount").Visible = True
            .Columns("ItemAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ItemAmount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add(_ItemPercentCol)
            .Columns(3).Name = "ItemPercent"
            .Columns(3).HeaderText = "Item Percent"
            .Columns("ItemPercent").Width = 165
            .Columns("ItemPercent").ReadOnly = True
            .Columns("ItemPercent").Visible = True
            .Columns("ItemPercent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ItemPercent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Then set props and setup col
            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            ' The values repeat the earlier block unchanged. A column that needs a different money
            ' format would have to change these properties on the shared box again.
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = True
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True '(my global flag)
            .Columns.Add(_AmountCol)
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
        ' The saved layout is applied only after all six columns exist, so stored widths or orders
        ' can find the columns they refer to. The key "frmChangeMergeItemMain" must stay different
        ' from the items grid's key, or the two grids would share one stored layout.
        SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmChangeMergeItemMain")

        ' The items grid gets fourteen columns, each added by name and each set ReadOnly, so no
        ' cell here can be edited even though the grid itself is marked editable. Several names
        ' differ from their headers ("Stock" shows "Stock#", "DP" shows "Disc%", "DA" shows "Disc
        ' Amt"), and code must look columns up by name.
        With grdItems
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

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
            ' DF, DP and DA are hidden only when ServerDataType, with surrounding spaces trimmed,
            ' equals "MPE". Any other value shows all three. For example, "MPE " hides them, while
            ' "SQL" shows them.
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then
                .Columns("DF").Visible = False
            Else ' for SQL
                .Columns("DF").Visible = True
            End If
            .Columns("DF").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("DF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("DP", "DP")
            .Columns("DP").HeaderText = "Disc%"
            .Columns("DP").Width = 60
            .Columns("DP").ReadOnly = True
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then
                .Columns("DP").Visible = False
            Else ' for SQL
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
            Else ' for SQL
                .Columns("DA").Visible = True
            End If
            .Columns("DA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' ItemPointer is the only items column created hidden. It can carry a per-row value
            ' alongside the visible cells without being displayed.
            .Columns.Add("ItemPointer", "ItemPointer")
            .Columns("ItemPointer").HeaderText = "ItemPointer"
            .Columns("ItemPointer").Width = 120
            .Columns("ItemPointer").ReadOnly = True
            .Columns("ItemPointer").Visible = False
            .Columns("ItemPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ItemPointer").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
        ' This runs after the last column is added, for the same reason as the main grid's load.
        ' It uses its own key, "frmChangeMergeItemItems".
        SaveCustomSettings.LoadGridSettings(grdItems, True, True, False, "frmChangeMergeItemItems")
    End Sub


    ''' <summary>
    ''' Replaces the status label's whole text, so each message clears the one before it.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' Each button gets a named icon from the shared icon store, converted to a bitmap. The F12,
    ''' F11 and Shift+F11 keys are only named in the tooltips; nothing here binds them.
    ''' </summary>
    Private Sub SetupToolbar()
        tsbExit.ToolTipText = "Close [F12]"
        tsbExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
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
    ''' The form's own icon is set here as well. Each menu item reuses the icon name of its matching
    ''' toolbar button, so paired commands look alike.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24") 'Gets the application icon
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        mnuNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap 'Next Record
        mnuPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        mnuLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
    End Sub

    ''' <summary>
    ''' _booOverrideMode is recomputed on every call, so a failed attempt turns off an override
    ''' granted earlier. It is not kept on top of the old value. With alert False a failure changes
    ''' the mode silently, and a success never shows a message.
    ''' </summary>
    Private Sub ValidateOverride(ByVal alert As Boolean)

        ' The dialog is shown with this form as its owner, and its Password property is read only
        ' after PromptForPassword returns.
        frmOverridePassword.PromptForPassword(Me)
        Dim pwd As String = frmOverridePassword.Password
        Dim CorrectPwd As String = CurrentDistRecord.OveridePwd
        ' The override is granted only when the entered text equals the district record's
        ' OveridePwd under VB string equality.
        _booOverrideMode = (pwd = CorrectPwd)

        ' On failure the status panel shows the enum member name of _Mode alone.
        If _booOverrideMode Then
            ' _Mode.ToString gives the enum member's name, and " - Override Mode" is appended to
            ' it while the override holds.
            _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
        Else
            _SSManager.DataAccessModePanel.Text = _Mode.ToString
        End If

        If alert AndAlso Not _booOverrideMode Then
            MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Change Description")
        End If
    End Sub
#End Region

End Class
