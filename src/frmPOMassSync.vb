' Lets the user choose a to-year and a from-year, ask the server for matching purchase orders and
' requisitions, and resync the rows they tick. A search runs from mnuSearch_Click through LoadData
' into GetSearchData, which sends one command over the shared socket proxy and then pumps window
' messages until ProcessGetSearchData or HandleTimeout clears the shared _IsProcessing flag. The
' reply handler appends fixed-width records to _SearchRecords, and LoadData copies them into
' grdMain. SaveData sends each ticked row to GlobalServerCalls.CanCopyPO in Update mode and then
' repeats the search. EnableDisableFields is called after each of these steps, so the grid's row
' count decides which bulk actions are enabled.
Imports TELTANORSystem.GUI.Controls
Public Class frmPOMassSync

    ''' <summary>
    ''' Shared proxy used for the lookup; GetSearchData points it at EntryPoint._MySocketProxy
    ''' before each send.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
    Private _DBErrorMessage As String = ""
    Private _DBErrorSuccess As Boolean = True
    ''' <summary>
    ''' Index of the last filled slot in _SearchRecords. It starts at -1, so the first record
    ''' received is stored at index 0.
    ''' </summary>
    Private _NumOfRecsReturned As Integer = -1
    ''' <summary>
    ''' Records for the current search. GetSearchData resets this to Nothing, and
    ''' ProcessGetSearchData grows it one slot at a time.
    ''' </summary>
    Private _SearchRecords() As ReturnSearchData
    Private _ToYearDataSet As New DataTable("ToYearDataSet")
    Private _FromYearDataSet As New DataTable("ToYearDataSet")

    Public Sub New()

        InitializeComponent()

        ' The year lists and grid columns are built here, before Load runs, because
        ' SetDefaultValues in Load selects combo values, and LoadGridSettings inside
        ' FormatMainGrid needs the columns to exist.
        PopulateDropdowns()
        FormatMainGrid()

    End Sub

    ''' <summary>
    ''' Persists the form and grid layout under the same key that FormatMainGrid loads from.
    ''' </summary>
    Private Sub frmPOMassSync_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        SaveSettings()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Order matters here: icons and saved size first, then status strips and caption.
        ' SetDefaultValues clears the grid before EnableDisableFields runs, so the bulk buttons
        ' open disabled.
        TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()

        SeupToolbar()
        SetupMenuIcons()
        LoadSettings()

        TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager.SetUpStatusStrips(Me, True, True, True, True, _
            False, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.Status, _
            TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.MODIFY_FORM_MODE)

        BuildFormCaption()

        SetDefaultValues()
        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Ticks column 0 in every row. ClearSelection only removes row highlighting; it does not touch
    ''' the check state. Errors are swallowed, so a failure part way leaves earlier rows ticked.
    ''' </summary>
    Private Sub tsbSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSelectAll.Click
        Dim i As Integer

        Try
            grdMain.ClearSelection()
            For i = 0 To grdMain.RowCount - 1
                grdMain.SetCellValue(0, i, True)
            Next
        Catch ex As Exception

        End Try

        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Mirror of Select All: sets column 0 to False in every row, then refreshes the button state.
    ''' </summary>
    Private Sub tsbClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClearAll.Click
        Dim i As Integer

        Try
            grdMain.ClearSelection()
            For i = 0 To grdMain.RowCount - 1
                grdMain.SetCellValue(0, i, False)
            Next
        Catch ex As Exception

        End Try

        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Resets the years to their defaults and empties the grid, which in turn disables the bulk
    ''' actions.
    ''' </summary>
    Private Sub mnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClear.Click,
        tsbClear.Click

        SetDefaultValues()
        EnableDisableFields()

    End Sub

    Private Sub tsbMassSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMassSync.Click, mnuMassSync.Click

        ' The wait cursor doubles as a busy guard. The lookup pumps DoEvents, so a second click
        ' could otherwise enter SaveData again while the first run is still waiting.
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            SaveData()
        Catch ex As Exception
            ' Any exception from SaveData is shown to the user, and Finally restores the cursor
            ' either way.
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub mnuSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSearch.Click,
        tsbSearch.Click
        ' Same wait-cursor guard as Mass Sync. Unlike Mass Sync, errors here are swallowed without
        ' a message.
        If Me.Cursor = Cursors.WaitCursor Then
            Exit Sub
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            LoadData(False)
            EnableDisableFields()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click, tsbClose.Click

        Me.Close()

    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click

        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from a fresh server lookup. When SuppressError is True the failure message
    ''' is skipped; SaveData uses this after a resync.
    ''' </summary>
    Private Sub LoadData(ByVal SuppressError As Boolean)

        Try
            grdMain.ClearGrid()

            If GetSearchData() = False Then
                ' Even after a failure, whatever records arrived before the failure are still
                ' drawn below.
                If SuppressError = False Then MsgBox(_DBErrorMessage, MsgBoxStyle.OkOnly, "")
            End If
            grdMain.Rows.Clear()


            ' Column indexes 0 to 10 follow the order in which FormatMainGrid adds the columns.
            ' Each record field is trimmed because the server sends it space-padded to a fixed
            ' width.
            If Not IsNothing(_SearchRecords) Then
                Dim intCurrentRow As Integer
                For intCurrentRow = 0 To UBound(_SearchRecords)
                    grdMain.AddRow()
                    ' Every row starts unticked, so a new search never carries over earlier
                    ' selections.
                    grdMain.SetCellValue(0, intCurrentRow, False)
                    grdMain.SetCellValue(1, intCurrentRow, _SearchRecords(intCurrentRow).District.Trim)
                    grdMain.SetCellValue(2, intCurrentRow, _SearchRecords(intCurrentRow).ToYear.Trim)
                    grdMain.SetCellValue(3, intCurrentRow, _SearchRecords(intCurrentRow).PONumber.Trim)
                    grdMain.SetCellValue(4, intCurrentRow, _SearchRecords(intCurrentRow).ReqNumber.Trim)
                    grdMain.SetCellValue(5, intCurrentRow, _SearchRecords(intCurrentRow).DateEntered.Trim)
                    grdMain.SetCellValue(6, intCurrentRow, _SearchRecords(intCurrentRow).Description.Trim)
                    grdMain.SetCellValue(7, intCurrentRow, _SearchRecords(intCurrentRow).VendorNumber.Trim)
                    grdMain.SetCellValue(8, intCurrentRow, _SearchRecords(intCurrentRow).VendorName.Trim)
                    grdMain.SetCellValue(9, intCurrentRow, _SearchRecords(intCurrentRow).SiteCode.Trim)
                    grdMain.SetCellValue(10, intCurrentRow, _SearchRecords(intCurrentRow).SiteName.Trim)

                Next intCurrentRow
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Called after every action that can change the grid's row count.
    ''' </summary>
    Private Sub EnableDisableFields()


        ' Select All, Clear All and Mass Sync (toolbar and menu) are enabled only while the grid has
        ' rows.
        If grdMain.RowCount = 0 Then
            tsbMassSync.Enabled = False
            mnuMassSync.Enabled = False
            tsbClearAll.Enabled = False
            tsbSelectAll.Enabled = False
        Else
            tsbMassSync.Enabled = True
            mnuMassSync.Enabled = True
            tsbClearAll.Enabled = True
            tsbSelectAll.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Columns are added in a fixed order, and that order sets the indexes used by LoadData and
    ''' SaveData: 0 checkbox, 1 District, 2 ToYear, 3 PONumber, 4 ReqNumber, 5 DateEntered, 6
    ''' Description, 7 VendorNumber, 8 VendorName, 9 Site, 10 SiteName.
    ''' </summary>
    Private Sub FormatMainGrid()


        With grdMain
            .Editable = True
            .ReadOnly = False

            .RowHeadersWidth = 25            'adjusts the width of the row selector
            .AllowUserToOrderColumns = True 'allow user to swap columns or not
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            'create a check box column
            Dim checkBoxColumn As New DataGridViewCheckBoxColumn()
            .Columns.Add(checkBoxColumn)

            .Columns(0).Name = "Checkbox"
            .Columns(0).HeaderText = ""
            .Columns("Checkbox").Width = 25
            ' Only the checkbox column is editable; every data column below is read-only.
            .Columns("Checkbox").ReadOnly = False
            .Columns("Checkbox").Visible = True
            .Columns("Checkbox").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            'below is the district
            .Columns.Add("District", "District")
            .Columns("District").HeaderText = "District"
            .Columns("District").Width = 50
            .Columns("District").ReadOnly = True
            .Columns("District").Visible = True
            .Columns("District").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("District").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("ToYear", "ToYear")
            .Columns("ToYear").HeaderText = "To Year"
            .Columns("ToYear").Width = 50
            .Columns("ToYear").ReadOnly = True
            .Columns("ToYear").Visible = True
            .Columns("ToYear").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("ToYear").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("PONumber", "PONumber")
            .Columns("PONumber").HeaderText = "PO Number"
            .Columns("PONumber").Width = 50
            .Columns("PONumber").ReadOnly = True
            .Columns("PONumber").Visible = True
            .Columns("PONumber").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("PONumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("ReqNumber", "ReqNumber")
            .Columns("ReqNumber").HeaderText = "Req Number"
            .Columns("ReqNumber").Width = 50
            .Columns("ReqNumber").ReadOnly = True
            .Columns("ReqNumber").Visible = True
            .Columns("ReqNumber").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ReqNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("DateEntered", "DateEntered")
            .Columns("DateEntered").HeaderText = "Date Entered"
            .Columns("DateEntered").Width = 80
            .Columns("DateEntered").ReadOnly = True
            .Columns("DateEntered").Visible = True
            .Columns("DateEntered").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("DateEntered").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft


            .Columns.Add("Description", "Description")
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 220
            .Columns("Description").ReadOnly = True
            .Columns("Description").Visible = True
            .Columns("Description").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Description").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("VendorNumber", "VendorNumber")
            .Columns("VendorNumber").HeaderText = "Vendor Number"
            .Columns("VendorNumber").Width = 50
            .Columns("VendorNumber").ReadOnly = True
            .Columns("VendorNumber").Visible = True
            .Columns("VendorNumber").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("VendorNumber").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("VendorName", "VendorName")
            .Columns("VendorName").HeaderText = "Vendor Name"
            .Columns("VendorName").Width = 220
            .Columns("VendorName").ReadOnly = True
            .Columns("VendorName").Visible = True
            .Columns("VendorName").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("VendorName").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Site", "Site")
            .Columns("Site").HeaderText = "Site"
            .Columns("Site").Width = 40
            .Columns("Site").ReadOnly = True
            .Columns("Site").Visible = True
            .Columns("Site").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Site").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("SiteName", "SiteName")
            .Columns("SiteName").HeaderText = "Site Name"
            .Columns("SiteName").Width = 220
            .Columns("SiteName").ReadOnly = True
            .Columns("SiteName").Visible = True
            .Columns("SiteName").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("SiteName").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft



            ' Saved layout is applied only after all columns exist, using the key "frmPOMassSync"
            ' that SaveSettings writes under.
            TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(grdMain, True, True, False, "frmPOMassSync")

        End With


    End Sub

    ''' <summary>
    ''' Fills both year combos from DataTables with matching Value and Description columns, so the
    ''' displayed text and the selected value are the same string.
    ''' </summary>
    Private Sub PopulateDropdowns()
        Dim intCurrenty As Integer

        Try
            ' Adding a column a second time would throw, so the column setup is wrapped to ignore
            ' that.
            _ToYearDataSet.Clear()
            _ToYearDataSet.Columns.Add("Value", Type.GetType("System.String"))
            _ToYearDataSet.Columns.Add("Description", Type.GetType("System.String"))
        Catch ex As Exception

        End Try


        Dim newToYearRow As DataRow
        Dim Item1 As String = "  "

        ' The counter is incremented before each use. The first row is therefore 1995 and the
        ' hundredth is 2094, and each value is the four-digit year string.
        intCurrenty = 1994
        For intCtr As Integer = 1 To 100
            intCurrenty = intCurrenty + 1
            Item1 = intCurrenty.ToString.PadLeft(2, "0"c)
            newToYearRow = _ToYearDataSet.NewRow
            newToYearRow("Value") = Item1
            newToYearRow("Description") = Item1
            _ToYearDataSet.Rows.Add(newToYearRow)
        Next intCtr


        ' DisplayMember and ValueMember are set after the DataSource, so SelectedValue returns the
        ' Value string that GetSearchData reads.
        cboToYear.DataSource = _ToYearDataSet
        cboToYear.DisplayMember = "Description"
        cboToYear.ValueMember = "Value"

        Try
            _FromYearDataSet.Clear()
            _FromYearDataSet.Columns.Add("Value", Type.GetType("System.String"))
            _FromYearDataSet.Columns.Add("Description", Type.GetType("System.String"))
        Catch ex As Exception

        End Try


        Dim newFromYearRow As DataRow

        intCurrenty = 1994
        For intCtr As Integer = 1 To 100
            intCurrenty = intCurrenty + 1
            Item1 = intCurrenty.ToString.PadLeft(2, "0"c)
            newFromYearRow = _FromYearDataSet.NewRow
            newFromYearRow("Value") = Item1
            newFromYearRow("Description") = Item1
            _FromYearDataSet.Rows.Add(newFromYearRow)
        Next intCtr

        cboFromYear.DataSource = _FromYearDataSet
        cboFromYear.DisplayMember = "Description"
        cboFromYear.ValueMember = "Value"
    End Sub

    ''' <summary>
    ''' Defaults the to-year to the user's year and the from-year to the year before it, both passed
    ''' through modGlobal.getFullYear, then empties the grid. Any failure, such as a non-numeric
    ''' UserYear in CInt, is swallowed and leaves the previous selections in place.
    ''' </summary>
    Private Sub SetDefaultValues()

        Try
            cboToYear.SelectedValue = modGlobal.getFullYear(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear)

            cboFromYear.SelectedValue = modGlobal.getFullYear((CInt(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear) - 1).ToString())

            grdMain.ClearGrid()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveSettings()

        ' Saves the form layout, then the grid layout, under the key that FormatMainGrid reads
        ' back.
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveFormSettings(Me, "")
        Dim dblCurrentWidth As Double = Me.Width
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmPOMassSync")

    End Sub

    Private Sub LoadSettings()

        ' Restores the saved form layout, passing 1131 and 689 as the size arguments.
        TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadFormSettings(Me, 1131, 689, "")
    End Sub

    Private Sub BuildFormCaption()

        ' The caption joins the user's district number and the current district record's name.
        TELTANORSystem.TELTANORNetBase.CoreRoutines.SetupFormCaption(Me, "Purchase Orders / Requisitions", _
            TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo & " - " & modGlobal.CurrentDistRecord.Name _
            , "TELTANOR/OASIS")

    End Sub

    ''' <summary>
    ''' Writes a message to this form's status strip; SaveData uses it to report a finished resync.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)

        TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager.setStatusMessage(Me, msg)

    End Sub

    ''' <summary>
    ''' Assigns toolbar images and tooltips. Select All and Clear All get images only, and Mass Sync
    ''' reuses the Select All icon.
    ''' </summary>
    Private Sub SeupToolbar()

        Dim bmpTemp As Bitmap

        tsbSearch.ToolTipText = "Search [F3]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap
        tsbSearch.Image = bmpTemp

        tsbClose.ToolTipText = "Close [F12]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbClose.Image = bmpTemp

        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbPrintScreen.Image = bmpTemp

        tsbClear.ToolTipText = "Clear Fields [Ctrl + F]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        tsbClear.Image = bmpTemp

        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCHECK24").ToBitmap
        tsbSelectAll.Image = bmpTemp

        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap
        tsbClearAll.Image = bmpTemp

        tsbMassSync.ToolTipText = "Mass Sync [F9]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCHECK24").ToBitmap
        tsbMassSync.Image = bmpTemp
    End Sub

    ''' <summary>
    ''' Sets the form icon and gives the menu items the same tooltips and images as their toolbar
    ''' twins.
    ''' </summary>
    Private Sub SetupMenuIcons()

        Dim bmpTemp As Bitmap

        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        mnuSearch.ToolTipText = "Search [F3]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap
        mnuSearch.Image = bmpTemp

        mnuExit.ToolTipText = "Close [F12]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuExit.Image = bmpTemp

        mnuPrint.ToolTipText = "Print this Form [F11]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuPrint.Image = bmpTemp

        mnuClear.ToolTipText = "Clear Fields [Ctrl + F]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        mnuClear.Image = bmpTemp

        mnuMassSync.ToolTipText = "Mass Sync [F9]"
        bmpTemp = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCHECK24").ToBitmap
        mnuMassSync.Image = bmpTemp
    End Sub

    ''' <summary>
    ''' Resyncs each ticked row in grid order and stops at the first failure. Rows already sent
    ''' before that failure stay sent, and the grid is then not reloaded.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim intCurrentRow As Integer

        Try
            ' Commits any pending cell edit, so a checkbox the user just clicked is counted as
            ' ticked.
            grdMain.EndEdit()
        Catch ex As Exception

        End Try

        For intCurrentRow = 0 To grdMain.RowCount - 1
            ' CBool turns an empty cell into False, so rows without a value in column 0 are
            ' skipped.
            If CBool(grdMain.GetCellValue(0, intCurrentRow)) = True Then
                'create a new instance of PO copy class for each line
                Dim ForwardLiaisonInfo As New GlobalServerCalls.POCOPYData
                With ForwardLiaisonInfo
                    .District = grdMain.GetCellValue(1, intCurrentRow).ToString()
                    ' The To Year column is sent as the fiscal year, so the resync targets the
                    ' year the row was listed under.
                    .FiscalYear = grdMain.GetCellValue(2, intCurrentRow).ToString()
                    .PONumber = grdMain.GetCellValue(3, intCurrentRow).ToString()

                    .CallingMode = GlobalServerCalls.POCOPYData.CopyMode.Update

                    .CallingReqNumber = grdMain.GetCellValue(4, intCurrentRow).ToString()

                    'determine if we can copy
                    If GlobalServerCalls.CanCopyPO(ForwardLiaisonInfo) Then
                        modGlobal.booUpdateOnReturn = True
                    Else
                        MsgBox(.DBError)
                        SaveData = False
                        Exit Function
                    End If
                End With
            End If
        Next

        ' Reloads with errors suppressed so the grid shows current server data, then reports
        ' success. This also happens when no rows were ticked.
        LoadData(True)
        DisplayStatus("PO/Req Successfully resynced.")
        EnableDisableFields()

        Return True

    End Function

    ''' <summary>
    ''' Runs one blocking lookup and returns True only if status 03 arrived or at least one record
    ''' was parsed. The result lands in _SearchRecords and _DBErrorMessage, not in the return value.
    ''' </summary>
    Friend Function GetSearchData() As Boolean

        _SearchRecords = Nothing
        _DBErrorMessage = ""
        ' Starting from False means a timeout, which never sets success, makes the method return
        ' False.
        _DBErrorSuccess = False
        _NumOfRecsReturned = -1

        Dim commandData As String = ""

        Try
            ' Builds a 39-character space-padded command. Positions 1-3 hold the district
            ' zero-padded, 4-7 the to-year and 8-11 the from-year. For example, district "7" with
            ' years 2024 and 2023 gives "007" followed by "2024", "2023" and 28 spaces. The Mid
            ' statement overwrites characters in place, so the length stays 39.
            commandData = commandData.PadRight(39, " "c)
            Mid(commandData, 1, 3) = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo.PadLeft(3, "0"c)
            Mid(commandData, 4, 4) = cboToYear.SelectedValue.ToString().PadRight(4, " "c)
            Mid(commandData, 8, 4) = cboFromYear.SelectedValue.ToString().PadRight(4, " "c)

        Catch ex As Exception

        End Try


        ' Waits for any other lookup still holding the shared flag to finish before claiming it.
        Do While _IsProcessing = True
            System.Windows.Forms.Application.DoEvents()
        Loop

        _IsProcessing = True

        'When we do a lookup we want Socket messages that flow back
        'from the server to be collected not cached.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        'We really want the Virtual Table to be empty before we start getting new
        'messages from the server since we are going to use the Virtual Table to
        'hold the items from the Lookup
        EntryPoint._SCB.ResetRecords()

        'Suppress status bar messages while the lookup runs behind the scenes.
        EntryPoint._SCB.SuppressStatus = True

        'Turn on the Event Notification here.  Make sure to turn it off when done otherwise
        'the message from the server will get intercepted in the wrong place.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetSearchData

        ' The timeout handler is what ends the wait below if the server never sends a final
        ' status.
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _SearchSocket = EntryPoint._MySocketProxy

        ' The task info and the command codes "04"/"23" must match what ProcessGetSearchData
        ' checks for, or every reply would be ignored and only a timeout would end the wait.
        _SearchSocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim CommandInfo As New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "04", "23", "00", "N", commandData)

        With _SearchSocket
            .CommandInfo = CommandInfo

            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' Keeps the UI responsive while the socket callbacks run. The loop ends when
        ' ProcessGetSearchData sees a final status or HandleTimeout clears the flag.
        Do While _IsProcessing = True
            System.Windows.Forms.Application.DoEvents()
        Loop

        Try
            ' Handlers are detached here as well as in HandleTimeout. Removing a handler that is
            ' not attached has no effect in VB, so this is harmless when the timeout already
            ' removed them.
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetSearchData
        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

        Return _DBErrorSuccess

    End Function

    ''' <summary>
    ''' Socket callback for the lookup. Only replies to command 04, option 23 are handled; others
    ''' pass through. Status 02 may arrive several times, and each batch is appended, until status
    ''' 03, 04 or any other status ends the wait.
    ''' </summary>
    Private Sub ProcessGetSearchData(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "04" And MH.strOption = "23" Then

            Dim intRec_Size As Integer
            Dim intNum_Recs As Integer

            ' Record size and count come from the message header and are parsed before the status
            ' is checked.
            intRec_Size = CInt(MH.strRec_Size)
            intNum_Recs = CInt(MH.strNum_Recs)

            Select Case MH.strStatus
                Case "01"
                    '01 - Server ready to receive data - no action necessary
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    '02 - Server ready to transmit data
                    _IsProcessing = True
                    If intNum_Recs > 0 Then
                        Dim i As Integer
                        ' Records sit end to end in strInfo. With a record size of 129, the first
                        ' record is read from position 1 and the second from position 130.
                        Dim intPos As Integer = 1
                        Dim strTemp As String
                        For i = 1 To intNum_Recs

                            _NumOfRecsReturned += 1

                            ' ReDim Preserve grows the array by one per record and keeps the
                            ' earlier batches.
                            ReDim Preserve _SearchRecords(_NumOfRecsReturned)
                            _SearchRecords(_NumOfRecsReturned) = New ReturnSearchData
                            strTemp = Mid(strInfo, intPos, intRec_Size)
                            With _SearchRecords(_NumOfRecsReturned)
                                ' Fixed layout inside a record: district 1-3, year 4-7, PO 8-13,
                                ' requisition 14-19, date 20-29, description 30-59, vendor number
                                ' 60-65, vendor name 66-95, site 96-99, site name 100-129.
                                .District = Mid(strTemp, 1, 3)
                                .ToYear = Mid(strTemp, 4, 4)
                                .PONumber = Mid(strTemp, 8, 6)
                                .ReqNumber = Mid(strTemp, 14, 6)
                                .DateEntered = Mid(strTemp, 20, 10)
                                .Description = Mid(strTemp, 30, 30)
                                .VendorNumber = Mid(strTemp, 60, 6)
                                .VendorName = Mid(strTemp, 66, 30)
                                .SiteCode = Mid(strTemp, 96, 4)
                                .SiteName = Mid(strTemp, 100, 30)

                            End With
                            ' Receiving any record counts as success, even before the final status
                            ' arrives.
                            _DBErrorSuccess = True
                            intPos += intRec_Size
                        Next
                    End If
                Case "03"
                    '03 - Server operation completed successfully
                    _DBErrorSuccess = True
                    _IsProcessing = False
                Case "04"
                    '04 - Server operation completed unsuccessfully (MH.strMessage has error description)
                    _DBErrorSuccess = False
                    ' On failure strInfo holds the error text, which LoadData shows unless errors
                    ' are suppressed.
                    _DBErrorMessage = strInfo
                    _IsProcessing = False
                Case Else
                    _DBErrorSuccess = False
                    _DBErrorMessage = strInfo
                    _IsProcessing = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Called when the server does not answer in time. It detaches both lookup handlers and clears
    ''' the flag so GetSearchData stops waiting. Success stays False and the message stays empty.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetSearchData
        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

        _IsProcessing = False
        Try
            ' Closes any progress display left open by the lookup.
            TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' One lookup result. Every field is the raw fixed-width slice, still padded until LoadData
    ''' trims it.
    ''' </summary>
    Public Class ReturnSearchData
        Public District As String
        Public ToYear As String
        Public PONumber As String
        Public ReqNumber As String
        Public DateEntered As String
        Public Description As String
        Public VendorNumber As String
        Public VendorName As String
        Public SiteCode As String
        Public SiteName As String

    End Class

End Class
