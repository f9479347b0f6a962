' Sets up the change-item form's two grids, its toolbar and menu images, an override-password
' check and a server query for browse messages. FormatMainGrid adds every column in a fixed order
' and only then applies each grid's saved layout, so the user's stored order and widths win over
' the defaults set here. GetMessages coordinates with other code through the shared _IsProcessing
' flag. It waits for any earlier request to clear, claims the flag, registers the callback
' handlers and sends the command. It then spins until other code clears the flag again, and
' finally sorts _browseMessages.
Imports System.Runtime.InteropServices
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports ZalvaLio.POFunctions
Imports ZalvaLio.POTypes

Partial Public Class frmChangeItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the column sets of grdMain and grdItems. In the main grid, each prebuilt column is
    ''' renamed by position right after its Add call (Account at 1, ItemAmount at 2, ItemAmount's
    ''' neighbours up to Percent at 5). Those indexes hold only while Line stays the single column
    ''' added first, so inserting or reordering an Add shifts every later Name assignment onto the
    ''' wrong column.
    ''' </summary>
    Private Sub FormatMainGrid()

        ' Local aliases for the grids; each one is handed to LoadGridSettings and then assigned
        ' back to its field.
        Dim MainGrid As TELTANORGridNET, ItemGrid As TELTANORGridNET

        MainGrid = grdMain

        With MainGrid

            ' Courier New is monospaced, so the digits of amounts and percents line up vertically
            ' in the right-aligned columns.
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

            ' The grid-level edit flags are on, but every column below is set ReadOnly, so no cell
            ' can be typed into unless a column's flag is changed.
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            ' Users may drag columns around; the layout loaded afterwards is what restores their
            ' saved arrangement.
            .AllowUserToOrderColumns = True

            '//Define the column contents and sequence
            .Columns.Add("Line", "Line")
            ' Column is named "Line" but shows the shorter header "Ln" to fit its 30-pixel width.
            .Columns.Item("Line").HeaderText = "Ln"
            .Columns.Item("Line").Width = 30
            .Columns.Item("Line").ReadOnly = True
            .Columns.Item("Line").Visible = True
            .Columns.Item("Line").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Line").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Runs with the current district record before the account column is added to the
            ' grid, so it must stay ahead of the Add below.
            SetupGridAcct(grdMain, CurrentDistRecord)

            .Columns.Add(_AcctCol)
            ' Index 1 is the account column because "Line" occupies index 0.
            .Columns.Item(1).Name = "Account"

            ' With no district record found, the header falls back to the plain word "Account";
            ' otherwise the district's own account title is shown.
            If Not _booDistrictFound Then
                .Columns.Item(1).HeaderText = "Account"
            Else
                .Columns.Item(1).HeaderText = CurrentDistRecord.AcctTitle
            End If

            .Columns.Item("Account").Width = 418
            .Columns.Item("Account").ReadOnly = True
            .Columns.Item("Account").Visible = True
            .Columns.Item("Account").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item("Account").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Money formatting shared by the grid's editor: no dollar sign, thousands commas, two
            ' decimals, negatives allowed, and an empty value left blank rather than shown as
            ' zero.
            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = True
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True

            .Columns.Add(_ItemAmountCol)
            .Columns.Item(2).Name = "ItemAmount"
            .Columns.Item(2).HeaderText = "Item Amount"
            .Columns.Item("ItemAmount").Width = 165
            .Columns.Item("ItemAmount").ReadOnly = True
            .Columns.Item("ItemAmount").Visible = True
            .Columns.Item("ItemAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("ItemAmount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add(_ItemPercentCol)
            .Columns.Item(3).Name = "ItemPercent"
            .Columns.Item(3).HeaderText = "Item Percent"
            .Columns.Item("ItemPercent").Width = 165
            .Columns.Item("ItemPercent").ReadOnly = True
            .Columns.Item("ItemPercent").Visible = True
            .Columns.Item("ItemPercent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("ItemPercent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Repeats the same money settings with identical values; if one block is changed, the
            ' other should match or the last one set will win.
            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = True
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = True

            .Columns.Add(_AmountCol)
            .Columns.Item(4).Name = "Amount"
            .Columns.Item(4).HeaderText = "Amount"
            .Columns.Item("Amount").Width = 165
            .Columns.Item("Amount").ReadOnly = True
            .Columns.Item("Amount").Visible = True
            .Columns.Item("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add(_PercentCol)
            .Columns.Item(5).Name = "Percent"
            .Columns.Item(5).HeaderText = "Percent"
            .Columns.Item("Percent").Width = 165
            .Columns.Item("Percent").ReadOnly = True
            .Columns.Item("Percent").Visible = True
            .Columns.Item("Percent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("Percent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        End With

        ' Applied only after all five columns exist, under the key "frmChangeItemMain", which must
        ' stay distinct from the item grid's key so the two layouts do not overwrite each other.
        MainGrid = grdMain
        LoadGridSettings(MainGrid, True, True, False, "frmChangeItemMain")
        grdMain = MainGrid

        ItemGrid = grdItems

        ' Item grid columns are added by name, so their order here only sets the default sequence
        ' before saved settings are applied.
        With ItemGrid
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True

            '//Define the column contents and sequence
            .Columns.Add("Item", "Item")
            .Columns.Item("Item").HeaderText = "Item"
            .Columns.Item("Item").Width = 38
            .Columns.Item("Item").ReadOnly = True
            .Columns.Item("Item").Visible = True
            ' Centred cells are used for the short flag-style columns (Item, Print, Split, Tax,
            ' FA, DF); numeric columns are right-aligned.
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

            .Columns.Add("Stock", "Stock")
            ' Column name is "Stock" while the header reads "Stock#"; code addressing the column
            ' must use the name.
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
            ' The three discount columns (DF, DP, DA) are hidden when the proxy's server data
            ' type, after trimming spaces, equals "MPE", and shown for any other value.
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then .Columns.Item("DF").Visible = False Else .Columns.Item("DF").Visible = True
            .Columns.Item("DF").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item("DF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("DP", "DP")
            .Columns.Item("DP").HeaderText = "Disc%"
            .Columns.Item("DP").Width = 60
            .Columns.Item("DP").ReadOnly = True
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then .Columns.Item("DP").Visible = False Else .Columns.Item("DP").Visible = True
            .Columns.Item("DP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("DP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("DA", "DA")
            .Columns.Item("DA").HeaderText = "Disc Amt"
            .Columns.Item("DA").Width = 120
            .Columns.Item("DA").ReadOnly = True
            If _MySocketProxy.ServerDataType.Trim = "MPE" Then .Columns.Item("DA").Visible = False Else .Columns.Item("DA").Visible = True
            .Columns.Item("DA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("DA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Added as a hidden column so each row can carry this value without the user seeing
            ' it.
            .Columns.Add("ItemPointer", "ItemPointer")
            .Columns.Item("ItemPointer").HeaderText = "ItemPointer"
            .Columns.Item("ItemPointer").Width = 120
            .Columns.Item("ItemPointer").ReadOnly = True
            .Columns.Item("ItemPointer").Visible = False
            .Columns.Item("ItemPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("ItemPointer").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With

        ItemGrid = grdItems
        ' Saved layout for the item grid is loaded under its own key, after every column including
        ' the hidden one exists.
        LoadGridSettings(ItemGrid, True, True, False, "frmChangeItemItems")
        grdItems = ItemGrid


    End Sub


    ''' <summary>
    ''' Writes a progress message to the status strip label; GetMessages uses it to report each
    ''' stage of a query.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)

        tslStatus.Text = msg

    End Sub

    ''' <summary>
    ''' Tooltips advertise the function-key shortcuts; each button image is looked up by icon name
    ''' and converted to a bitmap.
    ''' </summary>
    Private Sub SetupToolbar()

        '//Set the Tool Tip Text
        tsbSave.ToolTipText = "Save [F9]"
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
        tsbOKToCopy.ToolTipText = "OK To Copy Stock Item Information - [F1]"
        tsbOKToCopy.Image = GetTELTANORIcon("icoPASTE24").ToBitmap


    End Sub

    ''' <summary>
    ''' Uses the same icon names as the toolbar so each menu item matches its button, and also sets
    ''' the form's own window icon.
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
        mnuOKToCopy.ToolTipText = "OK To Copy Stock Item Information"
        mnuOKToCopy.Image = GetTELTANORIcon("icoPASTE24").ToBitmap

    End Sub

    ''' <summary>
    ''' Shows the override dialog owned by this form and compares the entered text with the district
    ''' record's override password. The result replaces _booOverrideMode on every call. On a match,
    ''' the menu entry is disabled so the prompt cannot be reopened, and the mode panel gets " -
    ''' Override Mode" appended to the current mode. A mismatch shows an error box only when alert
    ''' is True; otherwise the failure is silent.
    ''' </summary>
    Private Sub ValidateOverride(ByVal alert As Boolean)

        Dim strUserPassword As String, strSystemPassword As String

        frmOverridePassword.PromptForPassword(Me)
        strUserPassword = frmOverridePassword.Password
        strSystemPassword = CurrentDistRecord.OveridePwd

        _booOverrideMode = (strUserPassword = strSystemPassword)

        If _booOverrideMode Then
            mnuOverridePassword.Enabled = False
            _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
        End If

        If alert AndAlso Not _booOverrideMode Then _
           MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Edit Item")

    End Sub

    ''' <summary>
    ''' Builds a 24-character search key: positions 1–2 hold the user's district zero-padded to two
    ''' digits, positions 3–4 hold "PO", and the rest are spaces. For example, a district of " 7"
    ''' becomes "07PO" followed by 20 spaces. The Mid statement writes at most two characters, so a
    ''' district of "123" contributes "12".
    ''' </summary>
    Private Function GetMessages() As String

        Dim strSearchString As String
        Dim strDistrict As String
        Dim strMessage As String = Nothing
        Dim aCommandInfo As TELTANORDataStructures.ServerCommandInfo

        strSearchString = ""
        ' Any failure while building the key is swallowed. For example, if UserDiNo is Nothing,
        ' its Trim call throws and the key stays all spaces, and the query is still sent.
        Try
            strSearchString = strSearchString.PadRight(24, " "c)
            strDistrict = UserDiNo.Trim
            strDistrict = strDistrict.PadLeft(2, "0"c)
            Mid(strSearchString, 1, 2) = strDistrict
            Mid(strSearchString, 3, 2) = "PO"
        Catch ex As Exception

        End Try

        ' Waits for any earlier request to release the shared flag; DoEvents keeps the form
        ' responsive and lets pending callbacks run during the wait.
        While _IsProcessing
            Application.DoEvents()
        End While

        ' Claimed before sending so the wait loop further down blocks until other code signals
        ' completion by clearing the flag.
        _IsProcessing = True

        '//Set up for a database retrieval
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False


        DisplayStatus("Registering Callback Delegate..")
        '//Set up the callback
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout    '// Add a handler in case of a timeout


        DisplayStatus("Sending query to server..")
        ' The search socket is the form's shared proxy object, so setting its task and command
        ' info here affects that proxy.
        _SearchSocket = _MySocketProxy

        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' The key built above is passed as the command's final argument.
        aCommandInfo = New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "13", "03", "00", "N", strSearchString)

        '//Set the Task Command Information here
        With _SearchSocket
            .CommandInfo = aCommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        ' This loop ends only when code outside this method sets _IsProcessing back to False;
        ' until then the method does not return.
        While _IsProcessing
            Application.DoEvents()
        End While

        Try
            ' Sorts the messages gathered during the query; any exception is ignored, including
            ' the ArgumentNullException Array.Sort raises when the array is Nothing.
            Array.Sort(_browseMessages)
        Catch ex As Exception

        End Try

        Return strMessage

    End Function

End Class
