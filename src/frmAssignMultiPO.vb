' Lets a user search requisitions for a chosen site and buyer, tick rows in a grid, and have a
' purchase order number assigned to each ticked requisition on the server. Each server exchange
' builds a fixed-width text buffer, registers a callback on EntryPoint._SCB, sends a command
' through EntryPoint._MySocketProxy, and then pumps Application.DoEvents until the callback or
' HandleTimeout clears the shared _IsProcessing flag. Callbacks pass results back through form
' fields such as _SearchRecords, _CanAssignPO, _AssignedPONum and _booPOAutoNumbered, which the
' waiting method then reads. Assignment per row is a verify call, a one-time auto-numbering
' lookup, then a loop of assign calls that repeats only when a manually chosen number is already
' taken.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.QSSNETControls
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetDatbases
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Imports Microsoft.VisualBasic.Strings


Public Class frmAssignMultiPO

#Region "Class Constructors & Destructors"

    ''' <summary>
    ''' Fills the site and buyer combos and builds the grid columns before Load runs.
    ''' PopulateSiteCombo can block here until the buyer table is flagged as loaded.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must run before any search, because GetSearchData reads cboSite and cboBuyer
        ' SelectedValue.
        Call PopulateSiteCombo()

        ' Column order set here fixes the indexes 0 to 8 that every SetCellValue and GetCellValue
        ' call in the form relies on.
        Call FormatMainGrid()

    End Sub 'New

#End Region 'Class Constructors & Destructors

#Region "Private Variables "
    ''' <summary>
    ''' Working copy of _dtLocation bound to cboSite; copying lets this form sort its DefaultView
    ''' without touching the source table.
    ''' </summary>
    Private _SiteDataSet As DataTable = New DataTable("SiteDataSet")
    ''' <summary>
    ''' Shared across all instances; each server call reassigns it to EntryPoint._MySocketProxy
    ''' before sending.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy   'variable to hold search socket
    ''' <summary>
    ''' Holds the server's message text when a search or auto-number lookup ends with a status other
    ''' than 01, 02 or 03.
    ''' </summary>
    Private _DBErrorMessage As String = ""
    ''' <summary>
    ''' Result flag returned by GetSearchData; reset to False before each search and set True only
    ''' by received records or status 03.
    ''' </summary>
    Private _DBErrorSuccess As Boolean = True
    ''' <summary>
    ''' Index of the last filled slot in _SearchRecords; -1 means none, so the first ReDim Preserve
    ''' creates index 0.
    ''' </summary>
    Private _NumOfRecsReturned As Integer = -1
    ''' <summary>
    ''' Grows one element per received record; left Nothing when a search returns no records.
    ''' </summary>
    Private _SearchRecords() As ReturnSearchData
    ''' <summary>
    ''' Set True only when an assign reply ends with status 03; AssignPONumberCall returns it.
    ''' </summary>
    Private _CanAssignPO As Boolean = False
    Private _AssignPOError As String = ""
    ''' <summary>
    ''' PO number taken from characters 50 to 55 of a status 02 reply; written into grid column 8
    ''' after a successful assign.
    ''' </summary>
    Private _AssignedPONum As String = ""
    ''' <summary>
    ''' Drives the retry loop in SaveData; GetThePONumber sets it False except after the "already in
    ''' use" error.
    ''' </summary>
    Private _booNeedToCallAgain As Boolean = False
    ''' <summary>
    ''' Set by ProcessGetPOAutoNumber; when True, GetThePONumber skips the manual entry dialog.
    ''' </summary>
    Private _booPOAutoNumbered As Boolean = False
#End Region 'Private Variables

#Region "Public Classes"
    ''' <summary>
    ''' One fixed-width search record split into fields; values keep their padding until trimmed for
    ''' display.
    ''' </summary>
    Public Class ReturnSearchData
        Public ReqNo As String
        Public Vendor As String
        Public Amount As String
        Public DateAdded As String
        Public UserID As String
        Public Site As String
        Public Buyer As String
    End Class

#End Region 'Public Classes

#Region "Form Events"

    ''' <summary>
    ''' Persists the form layout on every close path, whether through mnuExit, tsbClose or the
    ''' window itself.
    ''' </summary>
    Private Sub frmAssignMultiPO_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Call SaveSettings()

    End Sub

    ''' <summary>
    ''' Closes any progress window left open by the caller, then applies toolbar, icons, saved
    ''' layout and status strip before clearing the inputs.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Call TELTANORGlobal.CloseProgress()
        Call SeupToolbar()
        Call SetupMenuIcons()
        Call LoadSettings()

        Call TELTANORStatusStripManager.SetUpStatusStrips(Me, True, True, True, True, False, True, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.stripeStatusMode, TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE)

        Call BuildFormCaption()
        ' SetDefaultValues empties the grid, so the EnableDisableFields call after it always
        ' disables the grid-dependent buttons on load.
        Call SetDefaultValues()
        Call EnableDisableFields()

    End Sub

#End Region 'Form Events

#Region " Toolbar, Status, Title Section "
    'Changes to this section should be a global change
#Region "Private Variables "
#End Region 'Private Variables

#Region "Events "

    ''' <summary>
    ''' Ticks column 0 of every row; SaveData later reads the same column to decide which
    ''' requisitions to process.
    ''' </summary>
    Private Sub tsbSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSelectAll.Click

        ' Any exception while setting cells ends the loop silently, leaving the rows already
        ' processed ticked.
        Try

            grdMain.ClearSelection()
            For x As Integer = 0 To grdMain.RowCount - 1
                grdMain.SetCellValue(0, x, True)
            Next
        Catch ex As Exception

        End Try


        Call EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Mirror of tsbSelectAll_Click that unticks every row.
    ''' </summary>
    Private Sub tsbClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClearAll.Click

        Try
            grdMain.ClearSelection()
            For x As Integer = 0 To grdMain.RowCount - 1
                grdMain.SetCellValue(0, x, False)
            Next
        Catch ex As Exception

        End Try


        Call EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Resets site, buyer and grid, then disables the selection and assign buttons because the grid
    ''' is now empty.
    ''' </summary>
    Private Sub mnuClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClear.Click, tsbClear.Click

        Call SetDefaultValues()

        Call EnableDisableFields()

    End Sub
    ''' <summary>
    ''' The wait cursor doubles as a re-entry guard: the server waits pump DoEvents, so a second
    ''' click could otherwise start another assignment run.
    ''' </summary>
    Private Sub tsbAssignPOe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssignPO.Click, tsbAssignPO.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Its Boolean result is ignored here, because SaveData shows its own message and
            ' status on failure.
            Call SaveData()

        Catch ex As Exception
            MsgBox(ex.Message)
            DisplayStatus("Assign PO Number failed.")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' Runs the server search and rebuilds the grid from _SearchRecords; same wait-cursor guard as
    ''' assignment.
    ''' </summary>
    Private Sub mnuSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSearch.Click, tsbSearch.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim Success As Boolean
            Success = GetSearchData()
            If Success = False Then
                ' On failure the message is shown, but the grid is still rebuilt from whatever
                ' records arrived before the error.
                MsgBox(_DBErrorMessage)
            End If


            ' Clearing first keeps grid row x aligned with _SearchRecords(x), so x serves as both
            ' array index and row index.
            grdMain.Rows.Clear()
            If IsNothing(_SearchRecords) = False Then
                For x As Integer = 0 To UBound(_SearchRecords)

                    grdMain.AddRow()

                    With _SearchRecords(x)

                        grdMain.SetCellValue(0, x, False)
                        grdMain.SetCellValue(1, x, .ReqNo.Trim())
                        grdMain.SetCellValue(2, x, .Vendor.Trim())
                        grdMain.SetCellValue(3, x, .Amount.Trim())
                        grdMain.SetCellValue(4, x, .DateAdded.Trim())
                        grdMain.SetCellValue(5, x, .UserID.Trim())
                        grdMain.SetCellValue(6, x, .Site.Trim())
                        grdMain.SetCellValue(7, x, .Buyer.Trim())
                        ' Column 8 starts blank and is filled per row by GetThePONumber once a PO
                        ' number is assigned.
                        grdMain.SetCellValue(8, x, "")

                    End With
                Next
            End If
            Call EnableDisableFields()

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click, tsbClose.Click

        Me.Close()

    End Sub
    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click

        TELTANORFormPrinter.PrintForm(Me, True, True)

    End Sub

#End Region ' Events 

#Region "Methods"

    ''' <summary>
    ''' Enables the assign, select-all and clear-all buttons only while the grid has rows, since
    ''' each acts on grid rows.
    ''' </summary>
    Private Sub EnableDisableFields()

        If grdMain.RowCount = 0 Then

            tsbAssignPO.Enabled = False
            tsbAssignPO.Enabled = False
            tsbClearAll.Enabled = False
            tsbSelectAll.Enabled = False

        Else

            tsbAssignPO.Enabled = True
            tsbAssignPO.Enabled = True
            tsbClearAll.Enabled = True
            tsbSelectAll.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Builds nine columns in a fixed order: 0 checkbox, 1 ReqNo, 2 Vendor, 3 Amount, 4 DateAdd, 5
    ''' SubBy, 6 Site, 7 Buyer, 8 AssignedPO. Only the checkbox column is editable.
    ''' </summary>
    Private Sub FormatMainGrid()

        Dim chkColumn As DataGridViewCheckBoxColumn

        With grdMain
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .AllowUserToOrderColumns = True
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            'CheckBox
            chkColumn = New DataGridViewCheckBoxColumn
            ' The checkbox column is added unnamed and then named through index 0, so it must be
            ' the first column added.
            .Columns.Add(chkColumn)
            .Columns(0).Name = "Checkbox"
            .Columns(0).HeaderText = ""
            .Columns("Checkbox").Width = 25
            .Columns("Checkbox").ReadOnly = False
            .Columns("Checkbox").Visible = True
            .Columns("Checkbox").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            'ReqNo
            '
            .Columns.Add("ReqNo", "ReqNo")
            .Columns("ReqNo").HeaderText = "Req No"
            .Columns("ReqNo").Width = 70
            .Columns("ReqNo").ReadOnly = True
            .Columns("ReqNo").Visible = True
            .Columns("ReqNo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("ReqNo").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'Vendor
            '
            .Columns.Add("Vendor", "Vendor")
            .Columns("Vendor").HeaderText = "Vendor"
            .Columns("Vendor").Width = 250
            .Columns("Vendor").ReadOnly = True
            .Columns("Vendor").Visible = True
            .Columns("Vendor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Vendor").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'Amount
            '
            .Columns.Add("Amount", "Amount")
            .Columns("Amount").HeaderText = "Amount"
            .Columns("Amount").Width = 70
            .Columns("Amount").ReadOnly = True
            .Columns("Amount").Visible = True
            .Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'DateAdd
            '
            .Columns.Add("DateAdd", "DateAdd")
            .Columns("DateAdd").HeaderText = "Date Added"
            .Columns("DateAdd").Width = 90
            .Columns("DateAdd").ReadOnly = True
            .Columns("DateAdd").Visible = True
            .Columns("DateAdd").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("DateAdd").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'SubBy
            '
            .Columns.Add("SubBy", "SubBy")
            .Columns("SubBy").HeaderText = "Subt By"
            .Columns("SubBy").Width = 80
            .Columns("SubBy").ReadOnly = True
            .Columns("SubBy").Visible = True
            .Columns("SubBy").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("SubBy").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'Site
            '
            .Columns.Add("Site", "Site")
            .Columns("Site").HeaderText = "Site"
            .Columns("Site").Width = 60
            .Columns("Site").ReadOnly = True
            .Columns("Site").Visible = True
            .Columns("Site").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Site").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'Buyer
            '
            .Columns.Add("Buyer", "Buyer")
            .Columns("Buyer").HeaderText = "Buyer"
            .Columns("Buyer").Width = 60
            .Columns("Buyer").ReadOnly = True
            .Columns("Buyer").Visible = True
            .Columns("Buyer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Buyer").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'AssignedPO
            '
            .Columns.Add("AssignedPO", "AssignedPO")
            .Columns("AssignedPO").HeaderText = "Assigned PO"
            .Columns("AssignedPO").Width = 100
            .Columns("AssignedPO").ReadOnly = True
            .Columns("AssignedPO").Visible = True
            .Columns("AssignedPO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("AssignedPO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With
    End Sub

    ''' <summary>
    ''' Binds cboSite to a sorted copy of _dtLocation and cboBuyer to _dtM_Buyer_Master. Site values
    ''' come from column "No", buyer values from "BuyBuyer", and both display "Description".
    ''' </summary>
    Private Sub PopulateSiteCombo()

        _SiteDataSet = _dtLocation.Copy()

        Dim szSortCol As String = ""
        Dim szSortType As String = ""
        Dim szTemp As String = ""

        szSortCol = "Description"
        szSortType = " ASC"
        szTemp = "{0} {1}"
        Try
            ' Produces "Description  ASC"; szSortType already starts with a space. If the table
            ' lacks that column, the sort error is swallowed and the rows stay unsorted.
            _SiteDataSet.DefaultView.Sort = String.Format(szTemp, szSortCol, szSortType)
        Catch ex As Exception

        End Try

        cboSite.DataSource = _SiteDataSet
        cboSite.DisplayMember = "Description"
        cboSite.ValueMember = "No"

        ' Blocks until booM_Buyer_Master becomes True, pumping messages so the code that sets it
        ' can run; if it never turns True, this loop never ends.
        While booM_Buyer_Master = False
            Application.DoEvents()

        End While

        szSortCol = "Description"
        szSortType = " ASC"
        szTemp = "{0} {1}"
        Try
            _dtM_Buyer_Master.DefaultView.Sort = String.Format(szTemp, szSortCol, szSortType)
        Catch ex As Exception

        End Try

        With cboBuyer

            .Clear()
            .DataSource = _dtM_Buyer_Master
            .ValueMember = "BuyBuyer"
            .DisplayMember = "Description"
            Try
                ' Selects the first buyer; an empty table makes this throw, and the error is
                ' ignored.
                .SelectedIndex = 0
            Catch ex As Exception

            End Try

        End With
    End Sub

    ''' <summary>
    ''' Configures an account-entry control from CurrentDistRecord. Each segment gets its length, a
    ''' one-character delimiter, "?" fill and a numeric flag, and the whole preset is AcctclassLen
    ''' question marks.
    ''' </summary>
    Private Sub SetupAcct(ByVal theCombo As TELTANORSystem.GUI.Controls.TELTANORAccountClass, ByVal booTopCombo As Boolean)

        Dim a As Integer
        Dim MyAcctNoStructure As String

        With theCombo
            .AllowQuestionMark = True
            .AllowLookUp = False
            .AllowDropList = False
            .ClearAcctInfo()
            'Set up the structure of the combo
            If booTopCombo Then
                ' Only the top combo takes the account title as its caption and label text.
                .AcctTitle = CurrentDistRecord.AcctTitle
                theCombo.AssociateLabelText = CurrentDistRecord.AcctTitle
            End If
            .FldCount = CurrentDistRecord.AcNoFields
            ' Runs from 0 to AcNoFields inclusive, so AcNoFields + 1 segment entries are written;
            ' for example, AcNoFields = 3 writes indexes 0 to 3.
            For a = 0 To CurrentDistRecord.AcNoFields
                .FldLen(a) = CurrentDistRecord.AcFieldLen(a)
                .FldDelimiter(a) = Mid(CurrentDistRecord.AcFieldDelim(a), 1, 1)
                .FldDefaultFillChar(a) = "?"
                ' A type of "A" in either case marks a non-numeric segment; every other type code
                ' is treated as numeric.
                If UCase(CurrentDistRecord.AcFieldType(a)) = "A" Then
                    .FldNumeric(a) = False
                Else
                    .FldNumeric(a) = True
                End If
            Next
            MyAcctNoStructure = ""
            ' For example, AcctclassLen = 8 gives "????????".
            MyAcctNoStructure = MyAcctNoStructure.PadRight(CurrentDistRecord.AcctclassLen, "?")
            .FldPresetAllFields = MyAcctNoStructure
            ' Setup is called last so the control is built from all the settings above.
            .Setup()
        End With
    End Sub

    ''' <summary>
    ''' Clears both combo selections and the grid; any error from the bound combos is ignored so
    ''' Clear always completes.
    ''' </summary>
    Private Sub SetDefaultValues()

        Try
            cboSite.SelectedValue = ""
            cboBuyer.SelectedValue = ""
            grdMain.ClearGrid()
        Catch ex As Exception

        End Try

    End Sub

#End Region ' Methods 

#Region " Private Subs "

    ''' <summary>
    ''' Paired with LoadSettings, using the same empty key so the saved layout is found again.
    ''' </summary>
    Private Sub SaveSettings()

        SaveCustomSettings.SaveFormSettings(Me, "")

    End Sub 'SaveSettings

    Private Sub LoadSettings()

        SaveCustomSettings.LoadFormSettings(Me, 877, 636, "")

    End Sub 'LoadSettings

    ''' <summary>
    ''' Caption combines the user's UserDiNo and the current distribution record name.
    ''' </summary>
    Private Sub BuildFormCaption()

        Call CoreRoutines.SetupFormCaption(Me, "Purchase Orders / Requisitions", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")

    End Sub 'BuildFormCaption

    Private Sub DisplayStatus(ByVal msg As String)

        Call TELTANORStatusStripManager.setStatusMessage(Me, msg)

    End Sub

    ''' <summary>
    ''' tsbSelectAll and tsbClearAll get images only, no tooltip.
    ''' </summary>
    Private Sub SeupToolbar()

        tsbSearch.ToolTipText = "Search [F3]"
        tsbSearch.Image = TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap

        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbClear.ToolTipText = "Clear Fields [Ctrl + F]"
        tsbClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap

        tsbSelectAll.Image = TELTANORGlobal.GetTELTANORIcon("icoCHECK24").ToBitmap
        tsbClearAll.Image = TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap

        tsbAssignPO.ToolTipText = "Assign PO [F9]"
        tsbAssignPO.Image = TELTANORGlobal.GetTELTANORIcon("icoCHECK24").ToBitmap

    End Sub

    ''' <summary>
    ''' Sets the same tooltips and images on the menu items as on their matching toolbar buttons.
    ''' </summary>
    Private Sub SetupMenuIcons()

        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        mnuSearch.ToolTipText = "Search [F3]"
        mnuSearch.Image = TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap

        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        mnuClear.ToolTipText = "Clear Fields [Ctrl + F]"
        mnuClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap

        mnuAssignPO.ToolTipText = "Assign PO [F9]"
        mnuAssignPO.Image = TELTANORGlobal.GetTELTANORIcon("icoCHECK24").ToBitmap

    End Sub

    ''' <summary>
    ''' Processes ticked rows top to bottom. Each gets a verify call, then repeated assign attempts
    ''' until one succeeds, fails outright or is cancelled. A failed verify stops the whole run, and
    ''' rows already assigned keep their numbers.
    ''' </summary>
    Private Function SaveData() As Boolean

        Try
            ' Commits a checkbox edit still in progress, so the last click is seen by
            ' GetCellValue.
            grdMain.EndEdit()
        Catch ex As Exception

        End Try
        Dim poCreatedAlready As Boolean = False

        For x As Integer = 0 To grdMain.RowCount - 1
            ' Column 0 holds the tick and column 1 the requisition number, following
            ' FormatMainGrid's column order.
            Dim IsTicked As Boolean = grdMain.GetCellValue(0, x)
            Dim ReqNo As String = grdMain.GetCellValue(1, x).ToString
            If IsTicked = True Then
                ' Verify mode sets only the "Y" flag at position 15 of the request buffer, with no
                ' PO number.
                Dim success As Boolean = AssignPONumberCall(ReqNo, True, False)
                If success = False Then
                    MsgBox(_AssignPOError)
                    Me.Enabled = True
                    DisplayStatus("Assign PO Number failed.")
                    Return False
                End If

                ' The auto-numbering lookup runs once per SaveData run, on the first ticked row
                ' that passes verification; its answer stays in _booPOAutoNumbered for the later
                ' rows.
                If poCreatedAlready = False Then
                    Dim PONum() As String = GetPOAutoNumber()
                    poCreatedAlready = True
                End If

                ' Set True first so the loop runs at least once; GetThePONumber decides whether
                ' another pass is needed.
                _booNeedToCallAgain = True
                While _booNeedToCallAgain = True
                    Dim poNumber As String = GetThePONumber(ReqNo, x)
                End While

            End If

        Next

        Call EnableDisableFields()
        Return True

    End Function

    ''' <summary>
    ''' Chooses between auto-numbering and a number entered in the frmAssignPONum dialog, sends the
    ''' assign call, and writes the assigned number into column 8 of the given row. It signals the
    ''' caller only through _booNeedToCallAgain; the returned string is always empty.
    ''' </summary>
    Private Function GetThePONumber(ByVal ReqNo As String, ByVal Row As Integer) As String

        If _booPOAutoNumbered Then

            ' With auto-numbering, the shared fields are set so AssignPONumberCall leaves
            ' positions 16 to 22 of the buffer blank.
            _AutoNumberPO = True : _PassPONumber = ""

        Else

            ' The dialog is built with the current auto-number flag; afterwards this method reads
            ' _booCancelled, _AutoNumberPO and _PassPONumber.
            Dim oPONum As New frmAssignPONum(_booPOAutoNumbered)
            Try
                oPONum.ShowDialog(Me)
            Catch ex As Exception

            Finally
                oPONum.Dispose()
            End Try

            ' Cancelling stops this row's retry loop without an assign call; SaveData then goes on
            ' to the next ticked row.
            If _booCancelled = True Then
                DisplayStatus("Assign PO Number cancelled.")
                _booNeedToCallAgain = False
                Return ""
            End If

        End If

        Dim success As Boolean = AssignPONumberCall(ReqNo, False, _AutoNumberPO, _PassPONumber)

        If success = False Then
            ' The literal is exactly 52 characters long, so only a message starting with that text
            ' triggers a retry and a fresh dialog prompt.
            If Mid$(_AssignPOError, 1, 52) = "Error: Manually selected PO Number is already in use" Then
                MsgBox(_AssignPOError)
                DisplayStatus("Assign PO Number failed.")
                _booNeedToCallAgain = True
            Else
                MsgBox(_AssignPOError)
                DisplayStatus("Assign PO Number failed.")
                _booNeedToCallAgain = False
            End If
        Else
            ' Row is the grid row index passed from SaveData.
            grdMain.SetCellValue(8, Row, _AssignedPONum)
            _booNeedToCallAgain = False
        End If
        Return ""
    End Function

#Region "Database procedures"

    'Purpose : This function will retrieve the requisitions matching the selected site and buyer
    'Inputs  : None
    'Returns : True if Successful, False if Errors;
    'Calls   : ProcessGetSearchData()
    Friend Function GetSearchData() As Boolean

        _SearchRecords = Nothing
        _DBErrorMessage = ""
        _DBErrorSuccess = False
        _NumOfRecsReturned = -1

        Dim strSelectedData As String = ""
        strSelectedData = strSelectedData.PadRight(39, " ")

        Try
            Mid$(strSelectedData, 1, 3) = (TELTANORClass.UserDiNo).PadLeft(3, "0")
            Mid$(strSelectedData, 4, 4) = getFullYear(TELTANORClass.UserYear).PadRight(4, " ")
            Mid$(strSelectedData, 8, 4) = cboSite.SelectedValue.ToString.PadRight(4, " ")
            Mid$(strSelectedData, 12, 4) = cboBuyer.SelectedValue.ToString.PadRight(4, " ")
            Mid$(strSelectedData, 16, 4) = TELTANORClass.UserSite.PadRight(4, " ")
        Catch ex As Exception

        End Try

        ' Waits for any other server exchange to finish, because all of them share _IsProcessing
        ' and the EntryPoint._SCB callback.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = True
        ' The callback is attached only for this request and removed after the wait, so replies to
        ' later requests do not reach ProcessGetSearchData.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetSearchData
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim commandInfo As ServerCommandInfo

        '05     Transaction Screen
        '20     Rebuild Buffer "All New Info" (MiniBrowser/Browser)

        commandInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, "05", "20", "00", "N", strSelectedData)

        With _SearchSocket
            .CommandInfo = commandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' Exits once ProcessGetSearchData receives status 03, 04 or another final status, or once
        ' HandleTimeout clears the flag.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetSearchData
        Catch Exc As Exception

        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch Exc As Exception

        End Try

        Return _DBErrorSuccess

    End Function 'GetSearchData

    ''' <summary>
    ''' Handles replies to command 05 option 20. Status 01 and 02 keep the wait going, with 02
    ''' carrying records, while 03, 04 and any other status end it. Records from several 02 replies
    ''' accumulate in _SearchRecords.
    ''' </summary>
    Private Sub ProcessGetSearchData(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim temp1 As String
        Dim index As Integer
        Dim pageCount As Integer
        Select Case MH.strCmd
            Case "05"
                Select Case MH.strOption
                    Case "20" '05-20
                        Dim intRecordLen As Integer
                        Dim intNumRec As Integer
                        ' Record size and count come from the header; strInfo holds intNumRec
                        ' records packed back to back, each intRecordLen characters long.
                        intRecordLen = CType(MH.strRec_Size, Integer)
                        intNumRec = CType(MH.strNum_Recs, Integer)

                        Select Case MH.strStatus
                            Case "01"

                                _IsProcessing = True

                                Return

                            Case "02"

                                _IsProcessing = True
                                If intNumRec > 0 Then

                                    index = 1
                                    pageCount = intNumRec
                                    ' For example, with intRecordLen = 77 and two records, the
                                    ' first is taken from characters 1 to 77 and the second from
                                    ' 78 to 154.
                                    For i As Integer = 1 To pageCount

                                        _NumOfRecsReturned += 1

                                        ReDim Preserve _SearchRecords(_NumOfRecsReturned)
                                        _SearchRecords(_NumOfRecsReturned) = New ReturnSearchData
                                        temp1 = Mid$(strInfo, index, intRecordLen)

                                        With _SearchRecords(_NumOfRecsReturned)
                                            ' Fixed offsets: ReqNo 1-6, Vendor 7-36, Amount 37-50,
                                            ' DateAdded 51-60, UserID 61-68, Site 69-72, Buyer
                                            ' 73-77. A shorter record yields shorter or empty
                                            ' fields instead of an error.
                                            .ReqNo = Mid(temp1, 1, 6)
                                            .Vendor = Mid(temp1, 7, 30)
                                            .Amount = Mid(temp1, 37, 14)
                                            .DateAdded = Mid(temp1, 51, 10)
                                            .UserID = Mid(temp1, 61, 8)
                                            .Site = Mid(temp1, 69, 4)
                                            .Buyer = Mid(temp1, 73, 5)
                                        End With

                                        _DBErrorSuccess = True

                                        index += intRecordLen

                                    Next

                                End If
                                Return


                            Case "03"

                                _DBErrorSuccess = True
                                _IsProcessing = False
                                Return

                            Case "04"

                                _DBErrorSuccess = False
                                ' The reply text becomes the message that mnuSearch_Click shows.
                                _DBErrorMessage = strInfo
                                _IsProcessing = False
                                Return

                            Case Else

                                _DBErrorSuccess = False
                                _DBErrorMessage = strInfo
                                _IsProcessing = False
                                Return

                        End Select
                End Select
        End Select

    End Sub
    'ProcessGetSearchData

    Protected Friend Function AssignPONumberCall(ByVal ReqNumber As String, ByVal booVerifyMode As Boolean, Optional ByVal AutoNumber As Boolean = False, Optional ByVal PONumber As String = "000000") As Boolean

        Dim strSelectedData As String = ""

        strSelectedData = strSelectedData.PadRight(35, " ")

        Try
            Mid$(strSelectedData, 1, 2) = (TELTANORClass.UserDiNo).PadLeft(2, "0")
            Mid$(strSelectedData, 3, 2) = (TELTANORClass.UserYear)
            ' Pads on the right with zeros, so "1234" becomes "123400".
            Mid$(strSelectedData, 5, 6) = ReqNumber.PadRight(6, "0")
            Mid$(strSelectedData, 11, 4) = TELTANORClass.UserSite
            If booVerifyMode Then
                Mid$(strSelectedData, 15, 1) = "Y"
            Else
                ' In assign mode with auto-numbering, positions 16 to 22 stay blank; otherwise a
                ' "Y" and the six-character number are written.
                If AutoNumber = False Then
                    Mid$(strSelectedData, 16, 1) = "Y"
                    Mid$(strSelectedData, 17, 6) = PONumber
                End If
            End If
        Catch ex As Exception

        End Try


        'do not remove this, it is required
        'this loop prevents multiple calls
        'from being made at a time

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop
        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        ' Reset before sending so that a timeout or error reply leaves the method returning False
        ' with no stale PO number.
        _CanAssignPO = False
        _AssignPOError = ""
        _AssignedPONum = ""

        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessAssignPONumberCall
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim commandInfo As ServerCommandInfo

        commandInfo = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "16", "00", "Y", strSelectedData)

        With _SearchSocket
            .CommandInfo = commandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessAssignPONumberCall

        Catch Exc As Exception

        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Catch Exc As Exception

        End Try


        Return _CanAssignPO

    End Function
    ''' <summary>
    ''' Handles replies to command 05 option 16. Only status 03 marks success; 04 and any other
    ''' status store the reply text as the error SaveData and GetThePONumber display.
    ''' </summary>
    Private Sub ProcessAssignPONumberCall(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Select Case MH.strCmd
            Case "05"
                Select Case MH.strOption
                    Case "16" '05-16
                        Dim intRecordLen As Integer
                        Dim intNumRec As Integer

                        intRecordLen = CType(MH.strRec_Size, Integer)
                        intNumRec = CType(MH.strNum_Recs, Integer)

                        Select Case MH.strStatus
                            Case "01"

                                _IsProcessing = True
                                _CanAssignPO = False
                                _AssignPOError = ""
                                _AssignedPONum = ""
                                Return

                            Case "02"

                                _IsProcessing = True
                                ' The assigned number is read from characters 50 to 55 of the
                                ' status 02 reply.
                                _AssignedPONum = Mid(strInfo, 50, 6)
                                Return

                            Case "03"

                                _CanAssignPO = True
                                _IsProcessing = False
                                Return

                            Case "04"

                                _AssignPOError = strInfo
                                _IsProcessing = False
                                Return

                            Case Else

                                _AssignPOError = strInfo
                                _IsProcessing = False
                                Return

                        End Select
                End Select
        End Select

    End Sub
    'ProcessAssignPONumberCall

    Protected Friend Function GetPOAutoNumber() As String()

        Dim aryPONumber() As String = Nothing
        Dim strSelectedData As String = ""

        strSelectedData = (TELTANORClass.UserDiNo.PadLeft(2, "0") & TELTANORClass.UserYear.PadLeft(2, "0")).PadRight(20, " ")

        Mid$(strSelectedData, 8, 1) = "Y"
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING

        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        ' The status messages mark each stage, so a stalled reply shows where the exchange
        ' stopped.
        DisplayStatus("Registering Callback Delegate..")
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetPOAutoNumber

        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        Dim commandInfo As ServerCommandInfo

        commandInfo = New ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "04", "06", "00", "Y", strSelectedData)

        With _SearchSocket
            .CommandInfo = commandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        DisplayStatus("Query sent waiting for server..")

        ' Ends on status 03, 04 or another final status, or when HandleTimeout clears the flag.
        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetPOAutoNumber
        Catch Exc As Exception

        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch Exc As Exception

        End Try


        Return aryPONumber

    End Function 'GetPOAutoNumber
    ''' <summary>
    ''' Status 01 resets the auto-number flag to False, and a 02 reply sets it True only when
    ''' characters 8 to 11 read "AUTO". So a timeout after 01, or an error reply, leaves manual
    ''' numbering in effect.
    ''' </summary>
    Private Sub ProcessGetPOAutoNumber(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Select Case MH.strCmd
            Case "04"
                Select Case MH.strOption
                    Case "06" '04-06
                        Dim intRecordLen As Integer
                        Dim intNumRec As Integer

                        intRecordLen = CType(MH.strRec_Size, Integer)
                        intNumRec = CType(MH.strNum_Recs, Integer)

                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                _booPOAutoNumbered = False
                                Return
                            Case "02"
                                _IsProcessing = True
                                If Mid(strInfo, 8, 4) = "AUTO" Then
                                    _booPOAutoNumbered = True
                                Else
                                    _booPOAutoNumbered = False
                                End If

                                Return
                            Case "03"
                                _IsProcessing = False
                                Return
                            Case "04"
                                ' The error text is stored in the same field the search uses, but
                                ' SaveData does not display it.
                                _DBErrorMessage = strInfo

                                _IsProcessing = False
                                Return

                            Case Else
                                _DBErrorMessage = strInfo
                                _IsProcessing = False
                                Return

                        End Select
                End Select

        End Select
    End Sub 'ProcessGetPOAutoNumber

    ''' <summary>
    ''' Shared by all three requests. It detaches every process callback, since removing a handler
    ''' that is not attached has no effect, then clears _IsProcessing so the waiting loop exits with
    ''' the flags as they stood.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetSearchData
        Catch Exc As Exception

        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessAssignPONumberCall

        Catch Exc As Exception

        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetPOAutoNumber

        Catch Exc As Exception

        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Catch Exc As Exception

        End Try
        ' Cleared after the handlers are removed, so the waiting method resumes with no callback
        ' still attached.
        _IsProcessing = False
        Try
            Call TELTANORGlobal.CloseProgress()
        Catch Exc As Exception

        End Try
    End Sub 'HandleTimeout

#End Region

#End Region ' Private Subs 

#End Region ' Toolbar, Status, Title Section 

End Class 'frmAssignMultiPO
