' Builds the column layouts of this form's two grids, and fills in the toolbar and menu with icons
' and tooltips. It also checks an override password that switches the form into override mode.
' FormatMainGrid first adds the main grid's six columns, covering line, account and the item,
' amount and percent figures. It then adds the item grid's columns and restores each grid's saved
' user layout under its own key. ValidateOverride shows the password prompt, compares the entry
' with the current district record, and records the result in _booOverrideMode.
Imports System.Data.Odbc
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetDatabases

Imports QSSNETPOReqLookup.Classes

Partial Public Class frmChangeDescription
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out grdMain and then grdItems. Every column is added before the saved layout for that
    ''' grid is loaded, so the stored settings apply to a complete set of columns.
    ''' </summary>
    Private Sub FormatMainGrid()
        With grdMain
            ' Both fonts are monospaced, so figures in the right-aligned columns line up by digit.
            .GridFont = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            ' These grid-wide flags allow editing, but every column added below sets ReadOnly =
            ' True. Users therefore cannot type into any cell unless a column is later made
            ' writable.
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            'Create 6 columns in the DataGridView

            .Columns.Add("Line", "Line")
            ' A column's name, here "Line", is the key every later lookup uses. The header text
            ' "Ln" is only what the user sees.
            .Columns.Item("Line").HeaderText = "Ln"
            .Columns.Item("Line").Width = 30
            .Columns.Item("Line").ReadOnly = True
            .Columns.Item("Line").Visible = True
            .Columns.Item("Line").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Line").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Both setup calls run before _AcctCol is added. This keeps whatever they configure in
            ' place at the moment the column enters the grid.
            SetupGridAcct(grdMain, CurrentDistRecord)
            SetUpAccountLookup(internalAcctControl, False)
            ' Columns from here on are named by position right after they are added. Index 1 is
            ' only correct because "Line" was added first at index 0, and each Add appends to the
            ' end. Inserting or reordering an Add shifts these indexes, and the names would then
            ' go to the wrong columns.
            .Columns.Add(_AcctCol)
            .Columns.Item(1).Name = "Account"

            ' When no district was found, the header falls back to the fixed text "Account".
            ' Otherwise it uses the title stored on the current district record.
            If _booDistrictFound = False Then
                .Columns.Item(1).HeaderText = "Account"
            Else
                .Columns.Item(1).HeaderText = CurrentDistRecord.AcctTitle
            End If
            ' Once the column is named, later settings look it up by name rather than by index.
            .Columns.Item("Account").Width = 418
            .Columns.Item("Account").ReadOnly = True
            .Columns.Item("Account").Visible = True
            .Columns.Item("Account").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Account").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' These money text box settings are set before the ItemAmount column is added.
            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = True
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True

            ' _ItemAmountCol lands at index 2 because it is the third column added.
            .Columns.Add(_ItemAmountCol)
            .Columns.Item(2).Name = "ItemAmount"
            .Columns.Item(2).HeaderText = "Item Amount"
            .Columns.Item("ItemAmount").Width = 165
            .Columns.Item("ItemAmount").ReadOnly = True
            .Columns.Item("ItemAmount").Visible = True
            .Columns.Item("ItemAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("ItemAmount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' _ItemPercentCol is the fourth column added, so it sits at index 3.
            .Columns.Add(_ItemPercentCol)
            .Columns.Item(3).Name = "ItemPercent"
            .Columns.Item(3).HeaderText = "Item Percent"
            .Columns.Item("ItemPercent").Width = 165
            .Columns.Item("ItemPercent").ReadOnly = True
            .Columns.Item("ItemPercent").Visible = True
            .Columns.Item("ItemPercent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("ItemPercent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = True
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True

            ' _AmountCol is the fifth column added, at index 4.
            .Columns.Add(_AmountCol)
            .Columns.Item(4).Name = "Amount"
            .Columns.Item(4).HeaderText = "Amount"
            .Columns.Item("Amount").Width = 165
            .Columns.Item("Amount").ReadOnly = True
            .Columns.Item("Amount").Visible = True
            .Columns.Item("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' _PercentCol is the sixth and last column, at index 5, which completes the six
            ' columns.
            .Columns.Add(_PercentCol)
            .Columns.Item(5).Name = "Percent"
            .Columns.Item(5).HeaderText = "Percent"
            .Columns.Item("Percent").Width = 165
            .Columns.Item("Percent").ReadOnly = True
            .Columns.Item("Percent").Visible = True
            .Columns.Item("Percent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Percent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        End With
        'Restore Previous user layout
        SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmChangeDescriptionMain")

        ' The item grid's columns are added by name and header string, so no positional indexing
        ' is involved here.
        With grdItems
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            ' Columns.Add sets the name and the header to the same string. The HeaderText line
            ' after each Add only changes what the user sees, as it does for "Stock#", "Disc%" and
            ' "Disc Amt". The lookup key stays the name.
            .Columns.Add("Item", "Item")
            .Columns.Item("Item").HeaderText = "Item"
            .Columns.Item("Item").Width = 38
            .Columns.Item("Item").ReadOnly = True
            .Columns.Item("Item").Visible = True
            .Columns.Item("Item").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item("Item").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Print", "Print")
            .Columns.Item("Print").HeaderText = "Print"
            .Columns.Item("Print").Width = 45
            .Columns.Item("Print").ReadOnly = True
            .Columns.Item("Print").Visible = True
            .Columns.Item("Print").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item("Print").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Split", "Split")
            .Columns.Item("Split").HeaderText = "Split"
            .Columns.Item("Split").Width = 45
            .Columns.Item("Split").ReadOnly = True
            .Columns.Item("Split").Visible = True
            .Columns.Item("Split").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item("Split").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Quantity", "Quantity")
            .Columns.Item("Quantity").HeaderText = "Quantity"
            .Columns.Item("Quantity").Width = 65
            .Columns.Item("Quantity").ReadOnly = True
            .Columns.Item("Quantity").Visible = True
            .Columns.Item("Quantity").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Quantity").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Unit", "Unit")
            .Columns.Item("Unit").HeaderText = "Unit"
            .Columns.Item("Unit").Width = 45
            .Columns.Item("Unit").ReadOnly = True
            .Columns.Item("Unit").Visible = True
            .Columns.Item("Unit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Unit").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The name "Unit Cost" contains a space. Any code reading this column must use that
            ' exact string.
            .Columns.Add("Unit Cost", "Unit Cost")
            .Columns.Item("Unit Cost").HeaderText = "Unit Cost"
            .Columns.Item("Unit Cost").Width = 120
            .Columns.Item("Unit Cost").ReadOnly = True
            .Columns.Item("Unit Cost").Visible = True
            .Columns.Item("Unit Cost").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Unit Cost").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Total Cost", "Total Cost")
            .Columns.Item("Total Cost").HeaderText = "Total Cost"
            .Columns.Item("Total Cost").Width = 120
            .Columns.Item("Total Cost").ReadOnly = True
            .Columns.Item("Total Cost").Visible = True
            .Columns.Item("Total Cost").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Total Cost").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Tax", "Tax")
            .Columns.Item("Tax").HeaderText = "Tax"
            .Columns.Item("Tax").Width = 35
            .Columns.Item("Tax").ReadOnly = True
            .Columns.Item("Tax").Visible = True
            .Columns.Item("Tax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item("Tax").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The header shows "Stock#", but cells must be read through the name "Stock".
            .Columns.Add("Stock", "Stock")
            .Columns.Item("Stock").HeaderText = "Stock#"
            .Columns.Item("Stock").Width = 52
            .Columns.Item("Stock").ReadOnly = True
            .Columns.Item("Stock").Visible = True
            .Columns.Item("Stock").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Stock").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("FA", "FA")
            .Columns.Item("FA").HeaderText = "FA"
            .Columns.Item("FA").Width = 25
            .Columns.Item("FA").ReadOnly = True
            .Columns.Item("FA").Visible = True
            .Columns.Item("FA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item("FA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("DF", "DF")
            .Columns.Item("DF").HeaderText = "DF"
            .Columns.Item("DF").Width = 25
            .Columns.Item("DF").ReadOnly = True
            ' The server data type is trimmed before the check, so a value padded with spaces,
            ' such as "MPE  ", still counts as "MPE". On that server type the DF, DP and DA
            ' columns are hidden, and on any other type they are shown.
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then

                .Columns.Item("DF").Visible = False

            Else

                .Columns.Item("DF").Visible = True

            End If
            .Columns.Item("DF").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item("DF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The header reads "Disc%", but the name is "DP". Like DF, it is hidden only when the
            ' server data type is "MPE".
            .Columns.Add("DP", "DP")
            .Columns.Item("DP").HeaderText = "Disc%"
            .Columns.Item("DP").Width = 60
            .Columns.Item("DP").ReadOnly = True
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then

                .Columns.Item("DP").Visible = False

            Else

                .Columns.Item("DP").Visible = True

            End If
            .Columns.Item("DP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("DP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The header reads "Disc Amt", but the name is "DA". It follows the same "MPE"
            ' visibility rule as DF and DP.
            .Columns.Add("DA", "DA")
            .Columns.Item("DA").HeaderText = "Disc Amt"
            .Columns.Item("DA").Width = 120
            .Columns.Item("DA").ReadOnly = True
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then

                .Columns.Item("DA").Visible = False

            Else

                .Columns.Item("DA").Visible = True

            End If
            .Columns.Item("DA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("DA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' This is the only item grid column that is always hidden, so its value travels with
            ' each row without ever being shown.
            .Columns.Add("ItemPointer", "ItemPointer")
            .Columns.Item("ItemPointer").HeaderText = "ItemPointer"
            .Columns.Item("ItemPointer").Width = 120
            .Columns.Item("ItemPointer").ReadOnly = True
            .Columns.Item("ItemPointer").Visible = False
            .Columns.Item("ItemPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("ItemPointer").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With
        'Restore Previous user layout
        SaveCustomSettings.LoadGridSettings(grdItems, True, True, False, "frmChangeDescriptionItems")
    End Sub
    ''' <summary>
    ''' Replaces the status strip label text with msg. Nothing is appended or cleared.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub
    ''' <summary>
    ''' Each toolbar button gets an icon and a tooltip. The Save, Close, Print and Grid Output
    ''' tooltips show their key hints in the text.
    ''' </summary>
    Private Sub SetupToolbar()
        tsbSave.ToolTipText = "Save [F9]"
        ' The toolbar and the menu use the same icon key for the matching action, for example
        ' "icoDISJ24" for Save in both places.
        tsbSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbExit.ToolTipText = "Close [F12]"
        tsbExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap
        tsbNext.ToolTipText = "Next"
        tsbNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbLast.ToolTipText = "Last"
        tsbLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbGridOutput.ToolTipText = "Grid Output - Shift + F11 "
        tsbGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap
    End Sub
    ''' <summary>
    ''' Sets the form's own icon and gives the menu items the same images as their toolbar buttons.
    ''' Only Save, Exit and Print get menu tooltips.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Me.Icon = GetTELTANORIcon("icoGLAPPLICATION24")

        mnuSave.ToolTipText = "Save"
        mnuSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap

        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap
        mnuNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap
        mnuPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        mnuLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap

        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        mnuGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap
    End Sub
    ''' <summary>
    ''' Shows the password prompt, then compares the entered text with the override password on the
    ''' current district record. alert only decides whether a failure is reported to the user.
    ''' </summary>
    Private Sub ValidateOverride(ByVal alert As Boolean)
        'prompt for the overide password
        frmOverridePassword.PromptForPassword(Me)

        Dim strPassword As String
        strPassword = frmOverridePassword.Password

        Dim dbPwd As String
        dbPwd = CurrentDistRecord.OveridePwd

        ' An empty or Nothing entry never grants override, even if the stored password is also
        ' empty. Otherwise the two strings must match exactly.
        If Not String.IsNullOrEmpty(strPassword) AndAlso strPassword = dbPwd Then
            _booOverrideMode = True
            ' On success the status panel shows the mode's name followed by " - Override Mode". A
            ' failed attempt leaves this panel text unchanged.
            _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
        Else
            ' A failed attempt clears _booOverrideMode, so an override granted earlier is revoked
            ' by a later wrong or empty entry.
            _booOverrideMode = False
        End If

        ' The message box appears only when the caller asks for an alert and the check failed. A
        ' silent call just updates the flag.
        If (alert = True) Then
            If _booOverrideMode = False Then
                MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Change Description")
            End If
        End If

    End Sub
End Class
