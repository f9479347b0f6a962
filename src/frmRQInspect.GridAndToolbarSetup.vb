' Builds the main requisition grid's five columns and assigns icons and tooltips to the form's
' toolbar buttons and menu items, plus a one-line status helper. FormatMainGrid adds the columns
' in a fixed order and renames three of them by position, so the order of the Add calls must not
' change. It reads the fields _LookupCol, _AcctCol, _PercentCol, _booDistrictFound and
' CurrentDistRecord, which must be ready before it runs. It applies the saved grid layout only
' after every column exists. The two icon routines fetch images by string key from TELTANORGlobal,
' and each menu item reuses the key of its matching toolbar button.
Imports TELTANORSystem.TELTANORNetBase
Imports QSSNETPOReqLookup.MyLookupStarter
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.DBSqlClient
Imports TELTANORNetDatabases
Imports TELTANORSystem
Imports TELTANORNetRestClients
Imports ZalvaLio.ValidationClasses

Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sets up the main grid.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub FormatMainGrid()
        'This procedure sets up the main grid--including, assigning left & right margins, setting column sizes and styles, setting column headers

        With grdMain
            ' Grid and header both use 9-point Courier New, a fixed-width font, so digits in the
            ' numeric columns line up from row to row.
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Editable = True 'allow changes to grid.  Individual cells are set to lock and unlock in other procedures.
            .ReadOnly = False 'allow changes to grid.  Individual cells are set to lock and unlock in other procedures.
            .RowHeadersWidth = 25 'Set for the selector bar on Row Header
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing 'disable changing of width of Row Header because of left key functionality.
            .AllowUserToOrderColumns = True 'allowing users to rearrange columns--Helpful when items are added because autosize can cause everything to change.
            ' The Line column is added by name, so the rest of the method can address it as
            ' "Line"; only its header is shortened to "Ln", while its name stays "Line".
            .Columns.Add("Line", "Line")
            .Columns("Line").HeaderText = "Ln"
            .Columns("Line").Width = 30
            .Columns("Line").ReadOnly = True
            .Columns("Line").Visible = True
            .Columns("Line").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Line").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Line").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft 'header is set manually or defaults to centered

            '-------------------Lookup Column----------------------
            .Columns.Add(_LookupCol)
            ' The prebuilt _LookupCol is renamed through index 1, which is correct only if the
            ' Line column is the sole column ahead of it; adding a column before this point would
            ' make this line rename the wrong column.
            .Columns(1).Name = "AcctLookup"
            .Columns(1).HeaderText = ""
            ' From here the column is addressed by its new name, so these lines depend on the
            ' rename above having hit the right column.
            .Columns("AcctLookup").Width = 20
            .Columns("AcctLookup").ReadOnly = False
            .Columns("AcctLookup").Visible = True
            .Columns("AcctLookup").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("AcctLookup").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Called after the lookup column exists and before _AcctCol is added, so at this
            ' moment the grid holds only the Line and AcctLookup columns.
            SetupGridAcct(grdMain, CurrentDistRecord)

            SetUpAccountLookup(internalAcctControl, False)
            '--------------------Account Number Column ------------------------
            .Columns.Add(_AcctCol)
            ' Index 2 again assumes exactly two columns precede _AcctCol, the same positional rule
            ' as the lookup column.
            .Columns(2).Name = "Account"
            ' Without a district record the header falls back to "Account"; otherwise it takes
            ' CurrentDistRecord.AcctTitle, so that record must be loaded whenever
            ' _booDistrictFound is True.
            If Not _booDistrictFound Then
                .Columns(2).HeaderText = "Account"
            Else
                .Columns(2).HeaderText = CurrentDistRecord.AcctTitle
            End If

            ' At 446 pixels this is the widest column, and it is read-only, so the user cannot
            ' type an account into it directly.
            .Columns("Account").Width = 446
            .Columns("Account").ReadOnly = True
            .Columns("Account").Visible = True
            .Columns("Account").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Account").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Account").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft 'header is set manually or defaults to centered

            'setup for the money textboxes
            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = False
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            grdMain.GlobalMoneyTextBox.GridReturnUnformatted = False
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = False

            '--------------------Percent Column------------------
            .Columns.Add(_PercentCol)
            ' Index 3 follows the same positional rule: Line, AcctLookup and Account must already
            ' occupy indexes 0 to 2.
            .Columns(3).Name = "Percent"
            .Columns(3).HeaderText = "Percent"
            .Columns("Percent").Width = 135
            .Columns("Percent").ReadOnly = True
            .Columns("Percent").Visible = True
            .Columns("Percent").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Percent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Percent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            '-------------------BudgetBal Column -----------------
            .Columns.Add("BudgetBal", "BudgetBal")
            .Columns("BudgetBal").HeaderText = "Budget Balance"
            .Columns("BudgetBal").Width = 216
            .Columns("BudgetBal").ReadOnly = True
            .Columns("BudgetBal").Visible = True
            .Columns("BudgetBal").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("BudgetBal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("BudgetBal").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft 'header is set manually or defaults to centered
        End With
        ' Runs after the last column is added so the saved layout stored under "frmRQInspectGrid"
        ' can find every column by name; calling it earlier would leave later columns out of the
        ' restored layout.
        SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmRQInspectGrid")
    End Sub


    ''' <summary>
    ''' 	Displays the supplied status message.
    ''' </summary>
    ''' <param name="msg"> String - The status message to display. </param>
    Private Sub DisplayStatus(ByVal msg As String)
        ' Overwrites the label rather than appending, so each call replaces the previous message.
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' 	Setups the tool bar.
    ''' </summary>
    Private Sub SetupToolbar()
        'This procedure uses the icons from the main sub.

        tsbSave.ToolTipText = "Save [F9]"
        ' Each image is fetched by key and converted with ToBitmap, which creates a new Bitmap on
        ' every call, even for keys used by several buttons.
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbSaveDraft.ToolTipText = "Save Draft [Ctrl + F9]"
        tsbSaveDraft.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERCLOSEDANDDISK24").ToBitmap
        tsbSaveAndReturn.ToolTipText = "Save and Return [F2]"
        tsbSaveAndReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        ' Key names in tooltips are display text only; setting a tooltip binds no shortcut key.
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsbNext.ToolTipText = "Next"
        tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbLast.ToolTipText = "Last"
        tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsbGridOutput.ToolTipText = "Grid Output - Shift + F11 "
        tsbGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
        tsbChange.ToolTipText = "Change Requisition - Ctrl+ F9"
        tsbChange.Image = TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap
        tsbInspect.ToolTipText = "Inspect Requisition - Ctrl + F5"
        tsbInspect.Image = TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap


        tsbDeleteRow.ToolTipText = "Delete Row [Ctrl + F7]"
        tsbDeleteRow.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap
        tsbAddRow.ToolTipText = "Add Row [F7]"
        tsbAddRow.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap

        ' The address navigation buttons reuse the same start, next, previous and last icons as
        ' the record navigation buttons, so only their tooltips tell the two groups apart.
        tsFirstAdd.ToolTipText = "First Address"
        tsFirstAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextAdd.ToolTipText = "Next Address"
        tsNextAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevAdd.ToolTipText = "Previous Address"
        tsPrevAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastAdd.ToolTipText = "Last Address"
        tsLastAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsReturnAdd.ToolTipText = "Return Address"
        ' Return Address takes the icoGET24_D image, while Return Location below takes
        ' icoRETURN24, the same image as Save and Return.
        tsReturnAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoGET24_D").ToBitmap

        ' Location navigation is a third group with the same four-icon pattern as the record and
        ' address groups.
        tsFirstShip.ToolTipText = "First Location"
        tsFirstShip.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextShip.ToolTipText = "Next Location"
        tsNextShip.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevShip.ToolTipText = "Previous Location"
        tsPrevShip.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastShip.ToolTipText = "Last Location"
        tsLastShip.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsReturnShip.ToolTipText = "Return Location"
        tsReturnShip.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

        tsbNotes.ToolTipText = "Notes"
        tsbNotes.Image = TELTANORGlobal.GetTELTANORIcon("icoBOOK24").ToBitmap


        tsbPOQuickView.Image = TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap
        tsbPOQuickView.ToolTipText = "PO Quick View - [Ctrl + F11] "

        ' The vendor lookup button is the only control here given a 16-pixel icon, and it receives
        ' no tooltip.
        btnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap

        ' The Beg and End message groups below are set up identically, with the same tooltips and
        ' icons, so only the control names separate them.
        tsFirstBeg.ToolTipText = "First Message"
        tsFirstBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextBeg.ToolTipText = "Next Message"
        tsNextBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevBeg.ToolTipText = "Previous Message"
        tsPrevBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastBeg.ToolTipText = "Last Message"
        tsLastBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap

        ' Buttons 1 to 5 each take the icon whose key names the matching number, so the image and
        ' tooltip stay in step.
        tsBeg1.ToolTipText = "Return to 1"
        tsBeg1.Image = TELTANORGlobal.GetTELTANORIcon("icoONE24").ToBitmap
        tsBeg2.ToolTipText = "Return to 2"
        tsBeg2.Image = TELTANORGlobal.GetTELTANORIcon("icoTWO24").ToBitmap
        tsBeg3.ToolTipText = "Return to 3"
        tsBeg3.Image = TELTANORGlobal.GetTELTANORIcon("icoTHREE24").ToBitmap
        tsBeg4.ToolTipText = "Return to 4"
        tsBeg4.Image = TELTANORGlobal.GetTELTANORIcon("icoFOUR24").ToBitmap
        tsBeg5.ToolTipText = "Return to 5"
        tsBeg5.Image = TELTANORGlobal.GetTELTANORIcon("icoFIVE24").ToBitmap

        ' Mirrors the Beg group above line for line; a change to one group's icons or tooltips
        ' likely belongs in the other as well.
        tsFirstEnd.ToolTipText = "First Message"
        tsFirstEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextEnd.ToolTipText = "Next Message"
        tsNextEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevEnd.ToolTipText = "Previous Message"
        tsPrevEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastEnd.ToolTipText = "Last Message"
        tsLastEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap

        tsEnd1.ToolTipText = "Return to 1"
        tsEnd1.Image = TELTANORGlobal.GetTELTANORIcon("icoONE24").ToBitmap
        tsEnd2.ToolTipText = "Return to 2"
        tsEnd2.Image = TELTANORGlobal.GetTELTANORIcon("icoTWO24").ToBitmap
        tsEnd3.ToolTipText = "Return to 3"
        tsEnd3.Image = TELTANORGlobal.GetTELTANORIcon("icoTHREE24").ToBitmap
        tsEnd4.ToolTipText = "Return to 4"
        tsEnd4.Image = TELTANORGlobal.GetTELTANORIcon("icoFOUR24").ToBitmap
        tsEnd5.ToolTipText = "Return to 5"
        tsEnd5.Image = TELTANORGlobal.GetTELTANORIcon("icoFIVE24").ToBitmap

        ' Items and Options close out the toolbar; only Items carries a key hint in its tooltip.
        tsbItems.ToolTipText = "Items - F4"
        tsbItems.Image = TELTANORGlobal.GetTELTANORIcon("icoWORKPAGE24").ToBitmap
        tsbOptions.ToolTipText = "Options"
        tsbOptions.Image = TELTANORGlobal.GetTELTANORIcon("icoEXPANDBRANCHES24").ToBitmap

        ' Uses the same icoADOBE24 image as the tsmPDFMenu menu item.
        tsbPDFMenu.ToolTipText = "View PDF Files"
        tsbPDFMenu.Image = TELTANORGlobal.GetTELTANORIcon("icoADOBE24").ToBitmap

    End Sub

    ''' <summary>
    ''' Setups the menu icons.
    ''' </summary>
    Private Sub SetupMenuIcons()
        'This procedure sets the icons and images used for the menus on the form it uses the toolbar icons for each.

        Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        ' The menu entries take the same icon keys as their toolbar counterparts, so a key changed
        ' in SetupToolbar should be changed here too.
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        mnuSaveDraft.ToolTipText = "Save Draft"
        mnuSaveDraft.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERCLOSEDANDDISK24").ToBitmap
        ' Among the menu tooltips, only Save and Return, Exit and Print include a key hint; Save
        ' and Save Draft have none.
        mnuSaveAndReturn.ToolTipText = "Save and Return [F2]"
        mnuSaveAndReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        ' From here on, the menu items receive images only and keep whatever tooltip text they
        ' already have.
        mnuFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        mnuNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        mnuPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        mnuLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        mnuGridOutput.Image = TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap
        mnuChange.Image = TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap
        mnuInspect.Image = TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap
        mnuDeleteRow.Image = TELTANORGlobal.GetTELTANORIcon("icoDELETE24").ToBitmap
        mnuAddRow.Image = TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap
        ' Matches tsReturnAdd's icoGET24_D image rather than the Return Location image.
        mnuReturnAddr.Image = TELTANORGlobal.GetTELTANORIcon("icoGET24_D").ToBitmap
        mnuPOQuickView.Image = TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap
        mnuItems.Image = TELTANORGlobal.GetTELTANORIcon("icoWORKPAGE24").ToBitmap
        ' Carries a tsm prefix instead of mnu, but it takes the same PDF icon as tsbPDFMenu on the
        ' toolbar.
        tsmPDFMenu.Image = TELTANORGlobal.GetTELTANORIcon("icoADOBE24").ToBitmap

    End Sub

End Class
