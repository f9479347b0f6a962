' Lets the user pick line items from another requisition or PO and merge them into the change
' order passed to the constructor. Process looks up the source by fiscal year, requisition number
' and PO number. On a match it enlarges the form and fills a checkbox grid with the source's
' non-deleted items. Save collects the checked item numbers and the delete-source option into a
' MergeData record. It may first run funds verification per account, then passes the record
' through the change order's ValidMergeData and MergeDataUpdated. The Save buttons stay off until
' a lookup has succeeded and at least one row is checked.
Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.FileSystem
Imports TELTANORSystem.TELTANORNetBase.Math
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports TELTANORSystem.TELTANORNetBase.StatusStrips
Imports TELTANORSystem.TELTANORNetBase.Strings
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports VB = Microsoft.VisualBasic

''' <summary>
''' Holds the target change order and PO and the looked-up source requisition (CurrentReq), which
''' LoadGrid, ValidAccountBalances, SaveData and the Inspect dialog all read.
''' </summary>
Public Class frmChangeMerge
    ' ReSharper disable InconsistentNaming

    Private Structure AccountBalances
        ''' <summary>
        ''' The account class, spec'd according to district
        ''' </summary>
        Public Account As String
        ''' <summary>
        ''' The amount we've accumulated
        ''' </summary>
        Public Amount As Decimal
    End Structure

    ''' <summary>
    ''' Assigning Mode re-runs EnableDisableFields at once; when the constructor sets it, the grid
    ''' has no rows yet, so Save starts disabled.
    ''' </summary>
    Public Property Mode As DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(value As DATA_FORM_MODE)
            _Mode = value
            EnableDisableFields()
        End Set
    End Property

    Private _Mode As DATA_FORM_MODE
    ''' <summary>
    ''' Initialized in the constructor; its PXENCMBudgetCheckOpt is passed to every
    ''' FundsVerification call in ValidAccountBalances.
    ''' </summary>
    Private _USERSEC_APYPMT As UserSecurityManager.USERSEC_APYPMT
    ''' <summary>
    ''' Created in setUpStatusStrips; its DataAccessModePanel shows the mode text and the "Override
    ''' Mode" suffix.
    ''' </summary>
    Private _SSManager As TELTANORStatusStripManager
    ''' <summary>
    ''' The message panel taken from _SSManager; PaintMessagePanel draws the FY/RQ/PO/vendor summary
    ''' on it.
    ''' </summary>
    Private _tslEmployee As ToolStripStatusLabel
    ''' <summary>
    ''' Backing table for cboFY, filled once by LoadDropDowns.
    ''' </summary>
    Private _dtFY As New DataTable
    ''' <summary>
    ''' Backing table for cboDelete; its rows depend on the server data type.
    ''' </summary>
    Private _dtItems As New DataTable
    ''' <summary>
    ''' Set True only after a successful lookup in GetRequisition and reset at the start of each
    ''' lookup; EnableDisableFields requires it before Save can be enabled.
    ''' </summary>
    Private _haveRecords As Boolean = False
    ''' <summary>
    ''' Added first by FormatMainGrid, so it becomes column 0, the Select column that every
    ''' GetCellValue(0, ...) call reads.
    ''' </summary>
    Dim _CheckCol As New DataGridViewCheckBoxColumn

    Dim CurrentCO As ChangeOrder
    Dim CurrentPO As New PurchaseOrder
    ''' <summary>
    ''' Filled by the RQNumberExist lookup in GetRequisition; its items and account data drive the
    ''' grid and the funds check.
    ''' </summary>
    Dim CurrentReq As New Requisition
    ''' <summary>
    ''' Set by ValidateOverride; while True, the BW and SE funds prompts and errors are skipped, but
    ''' BE, LE and blank statuses still stop the save.
    ''' </summary>
    Dim _booOverrideMode As Boolean = False

    ''' <summary>
    ''' Used with BeginInvoke so a right-click selects the cell under the pointer after the grid
    ''' finishes its own MouseDown handling.
    ''' </summary>
    Delegate Sub SetCorrectRow(ByVal hti As DataGridView.HitTestInfo)

    ''' <summary>
    ''' The change order and PO passed in are stored as the merge target; the source requisition is
    ''' chosen later through Process.
    ''' </summary>
    Public Sub New(ByRef CO As ChangeOrder, ByRef PO As PurchaseOrder)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ClearDates(Me)
        Mode = DATA_FORM_MODE.EDIT_MODE
        CurrentCO = CO
        CurrentPO = PO
        ' Must run before ValidAccountBalances reads PXENCMBudgetCheckOpt from this structure.
        _USERSEC_APYPMT.Initialize()
    End Sub

    ''' <summary>
    ''' The form opens at height 300 with the grid hidden; GetRequisition grows it to 597 and shows
    ''' the grid only when a source is found.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, e As EventArgs) Handles MyBase.Load
        Size = New Size(702, 300)
        grdMain.Visible = False

        'Set Up the Form Caption
        SetupFormCaption(Me, "Merge Items", UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")

        'Set z index for custom menus and toolstrips
        Controls.SetChildIndex(mnuMain, 4)
        ' Raises the custom menu and toolstrip in the z-order so they stay above other docked
        ' controls; PaintMessagePanel repeats these calls.
        Controls.SetChildIndex(tsMain, 3)

        'Set Up the Menu Icons
        SetupMenuIcons()

        'Set Up the Status Strip
        setUpStatusStrips()

        ' Fills the FY and delete-option combos before any lookup, since GetRequisition and
        ' SaveData read their SelectedValue.
        LoadDropDowns()

        txtFromPO.Text = CurrentPO.PONumber

        'Read saved size and position values from The Registry
        LoadFormSettings(Me, 702, 597, "")

        'Format the Main Grid
        FormatMainGrid()
        ' Runs after FormatMainGrid so the restored widths and order apply to columns that already
        ' exist; it uses the same key as SaveGridSettings.
        LoadGridSettings(grdMain, True, True, False, "frmChangeMergeGrid")

        ' Sets the Save buttons' starting state after everything above is loaded.
        EnableDisableFields()
    End Sub

    'Handles the Form_Closing Event
    Private Sub frmChangeMerge_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'Save form size and position values
        SaveFormSettings(Me, "")
        ' Persists grid layout under the key read by LoadGridSettings in Form1_Load.
        SaveGridSettings(grdMain, True, True, True, "frmChangeMergeGrid")
        Try
            ' Any exception from moving focus while closing is ignored so the close goes ahead.
            txtFromPO.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmChangeMerge_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Any key press on the form clears the status message.
        DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Wired to MouseMove, so moving the pointer over the form clears the status message.
    ''' </summary>
    Private Sub frmChangeMerge_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove
        DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Checks column 0 on every row, then re-runs EnableDisableFields because checked rows make
    ''' IsDirty true.
    ''' </summary>
    Private Sub tsbSelectAll_Click(sender As Object, e As EventArgs) Handles tsbSelectAll.Click
        Try
            grdMain.ClearSelection()
            For rowIndex = 0 To grdMain.RowCount - 1
                grdMain.SetCellValue(0, rowIndex, True)
            Next
        Catch ex As Exception
        End Try
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Unchecks every row; with none checked IsDirty is false, so Save turns off.
    ''' </summary>
    Private Sub tsbClearAll_Click(sender As Object, e As EventArgs) Handles tsbClearAll.Click
        Try
            grdMain.ClearSelection()
            For rowIndex = 0 To grdMain.RowCount - 1
                grdMain.SetCellValue(0, rowIndex, False)
            Next
        Catch ex As Exception
        End Try
        EnableDisableFields()
    End Sub

    Private Sub mnuOverridePassword_Click(sender As Object, e As EventArgs) Handles mnuOverridePassword.Click
        ' Passes True so a wrong password shows a message.
        ValidateOverride(True)
    End Sub

    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles mnuSave.Click, tsbSave.Click
        ' The wait cursor marks a save in progress, so a repeated click or F9 during a save is
        ' ignored. Any exception from SaveData is shown and the cursor is reset.
        If Not Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                SaveData()
            Catch ex As Exception
                MsgBox("Error: " & ex.Message, MsgBoxStyle.OkOnly, "Merge Item Update")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Disables the whole form while GetRequisition runs and re-enables it afterwards; the static
    ''' flag blocks a second call from running GetRequisition while one is in progress.
    ''' </summary>
    Private Sub mnuProcess_Click(sender As Object, e As EventArgs) Handles mnuProcess.Click, tsbProcess.Click
        Static wasClicked As Boolean
        Enabled = False
        If Not wasClicked Then
            wasClicked = True
            GetRequisition()
            wasClicked = False
            Enabled = True
        End If
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click, tsbClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pads to six digits (for example "123" becomes "000123"), the same form GetRequisition
    ''' compares against and sends to RQNumberExist.
    ''' </summary>
    Private Sub txtReqNum_Validating(sender As Object, e As CancelEventArgs) Handles txtReqNum.Validating
        If txtReqNum.Text.Trim <> "" Then
            txtReqNum.Text = txtReqNum.Text.PadLeft(6, "0"c)
        End If
    End Sub

    ''' <summary>
    ''' Same six-digit padding as the requisition box, for the source PO number.
    ''' </summary>
    Private Sub txtPONumber_Validating(sender As Object, e As CancelEventArgs) Handles txtPONumber.Validating
        If txtPONumber.Text.Trim <> "" Then
            txtPONumber.Text = txtPONumber.Text.PadLeft(6, "0"c)
        End If
    End Sub

    ''' <summary>
    ''' Fires when a checkbox is toggled but not yet committed; IsDirty calls EndEdit so the new
    ''' check state is counted when Save is re-evaluated.
    ''' </summary>
    Private Sub grdMain_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles grdMain.CurrentCellDirtyStateChanged
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Only a single right-click is handled; both Try blocks ignore any failure.
    ''' </summary>
    Private Sub grdMain_MouseDown(sender As Object, e As MouseEventArgs) Handles grdMain.MouseDown
        Try
            If e.Button = MouseButtons.Right AndAlso e.Clicks = 1 Then
                Try
                    Dim dt As New SetCorrectRow(AddressOf SetCorrectRow_grdMain)
                    ' HitTest is taken now with the click coordinates, but the selection is
                    ' applied later through BeginInvoke, after the current mouse event finishes.
                    grdMain.BeginInvoke(dt, grdMain.HitTest(e.X, e.Y))
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the selection only when a cell was hit; for a header or empty area the row or column
    ''' index is -1, the indexer throws and the exception is ignored, so nothing is selected.
    ''' </summary>
    Private Sub SetCorrectRow_grdMain(ByVal hti As DataGridView.HitTestInfo)
        If hti.Type = DataGridViewHitTestType.Cell Then
            grdMain.ClearSelection()
        End If
        Try
            Me.grdMain.Rows(hti.RowIndex).Cells(hti.ColumnIndex).Selected = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsbInspect_Click(sender As Object, e As EventArgs) Handles tsbInspect.Click, cmnuInspect.Click
        ' Opens the item dialog read-only for the grid's current row of CurrentReq; the dialog is
        ' disposed after it closes.
        Dim Item As New frmChangeMergeItem(DATA_FORM_MODE.READ_ONLY_MODE, CurrentReq, grdMain.GetCurrentRow)
        Try
            Item.ShowDialog(Me)
        Catch ex As Exception
        End Try
        Item.Dispose()
    End Sub

    ''' <summary>
    ''' Exits with False when nothing is checked or a QDBI rule or the funds check fails; otherwise
    ''' builds the merge data and hands it to the change order.
    ''' </summary>
    Private Function SaveData() As Boolean
        If Not IsDirty() Then
            DisplayStatus("No changes have been made, save ignored.")
            Return False
        End If

        ' QDBI rules: a source with no PO (MDPONumber "000000") cannot take option X, and a source
        ' with a PO cannot take option Y.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
            If CurrentReq.MDPONumber = "000000" Then
                If cboDelete.SelectedValue.ToString = "X" Then
                    MsgBox("Error: The source requisition does not have a PO, cannot cancel source  PO.", MsgBoxStyle.OkOnly, "Merge Item Update")
                    Return False
                End If
            ElseIf cboDelete.SelectedValue.ToString = "Y" Then
                MsgBox("Error:  You cannot delete a requisition that has a PO.", MsgBoxStyle.OkOnly, "Merge Item Update")
                Return False
            End If
        End If

        ' OrElse means the funds check runs only when the option is "N"; choosing Y or X skips
        ' ValidAccountBalances entirely.
        If cboDelete.SelectedValue.ToString <> "N" OrElse ValidAccountBalances() Then
            Dim cgHeadCo As ChangeOrder = CurrentCO
            ' Commits any pending checkbox edit so the loop below reads the final check states.
            grdMain.EndEdit()

            Dim RetData As New ChangeOrder.MergeData
            With RetData
                .SourceFY = GetFourDigitYear(CurrentReq.Year)
                .SourceReq = CurrentReq.ReqNumber
                .SourcePO = CurrentReq.MDPONumber     'tag 02/08/13
                .DeleteSource = cboDelete.SelectedValue.ToString
                ' The array grows by one per checked row; for example checked rows with items 7
                ' and 12 give ItemNumbers {"0007","0012"}. IsDirty at the top guarantees at least
                ' one checked row.
                Dim rowCursor As Integer = -1
                For rowIndex As Integer = 0 To grdMain.RowCount - 1
                    If CBool(grdMain.GetCellValue(0, rowIndex)) Then
                        rowCursor += 1
                        ReDim Preserve .ItemNumbers(rowCursor)
                        .ItemNumbers(rowCursor) = CStr(grdMain.GetCellValue(1, rowIndex)).PadLeft(4, "0"c)
                    End If
                Next
            End With

            ' Three gates in order: the header record must already be sent to the server, the data
            ' must validate, and the update must succeed. Any failure shows "Merge failed." and
            ' leaves the form open.
            If cgHeadCo.XORecordSentToServer Then
                If cgHeadCo.ValidMergeData(RetData) Then
                    If cgHeadCo.MergeDataUpdated(RetData) Then
                        DisplayStatus("Merge successful.")
                        ' Sets the shared flag that signals the calling screen to refresh, then
                        ' clears the grid and closes.
                        booUpdateOnReturn = True
                        grdMain.ClearGrid()
                        Close()
                    Else
                        DisplayStatus("Merge failed.")
                    End If
                Else
                    DisplayStatus("Merge failed.")
                End If
            Else
                DisplayStatus("Merge failed.")
            End If

            cgHeadCo = Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns True without checking when the district's ActbalFlag does not start with "P" or the
    ''' change order's PostMode is None; otherwise verifies funds for each account total on the
    ''' checked items.
    ''' </summary>
    Private Function ValidAccountBalances() As Boolean
        'First, we want to see if we're posting against the account material
        If Mid(CurrentDistRecord.ActbalFlag, 1, 1) <> "P" Then
            Return True
        End If

        'And, we want to see if no posting was chosen for this PO
        If CurrentCO.PostMode = Requisition.BudgetCheckMode.None Then
            Return True
        End If

        'Next, we want to add up how much has been spent/encumbered for each FUNDS Line on the PO
        'In newer purchasing, we have full ACCOUNTS on requisitions
        Dim count As Integer = -1
        ' paccounts has one entry per element of AccountClassInfo, in the same order, each
        ' starting at zero; per-item amounts are later added by matching index.
        Dim paccounts() As AccountBalances = Nothing         'This stores the accumulated balances
        Dim laccounts() As Requisition.AccountClassLayout = CurrentReq.AccountClassInfo
        If Not IsNothing(laccounts) Then
            For index As Integer = 0 To UBound(laccounts)
                count += 1
                ReDim Preserve paccounts(count)
                paccounts(count).Account = laccounts(index).AccountClass        'tag 02/08/13
                paccounts(count).Amount = 0
            Next
        End If

        'Next, we want to add up how much has been spent/encumbered for each FUNDS Line for all of the checked items
        Try
            ' Moving focus off the grid ends any cell edit before the check states are read; a
            ' focus failure is ignored.
            txtPONumber.Focus()
        Catch ex As Exception
        End Try

        Try
            grdMain.EndEdit()
            For rowIndex As Integer = 0 To grdMain.RowCount - 1
                If CBool(grdMain.GetCellValue(0, rowIndex)) Then
                    ' Column 5 holds the item's position in CurrentReq, not the displayed item
                    ' number. If item 1 was deleted and skipped, grid row 1 points to index 2.
                    Dim itemNumber As Integer = CInt(grdMain.GetCellValue(5, rowIndex))
                    Dim accountbreaks() As Requisition.ItemAccountLayout = CurrentReq.ItemAccountLineAmounts(itemNumber)
                    ' Adds each account line to the same-index total; for example two checked
                    ' items with lines {100, 50} and {25, 0} give totals {125, 50}. A missing line
                    ' only skips that one account.
                    For index As Integer = 0 To UBound(paccounts)
                        Try
                            paccounts(index).Amount += CDec(accountbreaks(index).Amount)
                        Catch ex As Exception 'tag 02/08/13
                        End Try
                    Next
                End If
            Next
        Catch ex As Exception
        End Try

        For index = 0 To UBound(paccounts)
            ' Accounts whose total is zero are not verified.
            If paccounts(index).Amount <> 0 Then
                Dim listStatus As String = "  "
                ' An account editing control is built for each account so the stored account
                ' string can be loaded into it; ClipText feeds the object-part extraction and Text
                ' is used in messages.
                Dim QSSac As New TELTANORAccountClassEditingControl
                SetUpAccountLookup(QSSac, False)

                Try
                    QSSac.Text = paccounts(index).Account
                Catch ex As Exception
                    QSSac.Text = ""
                End Try
                Dim Object1 As String = GetObjectPartOfAccountClass(QSSac.ClipText, CurrentDistRecord)
                Dim ctlOption As GlobalServerCalls.CSSFOptionRecord = GlobalServerCalls.GetCSSFOptionRecord(EntryPoint._MySocketProxy)
                Dim booEditBudgetWarning As Boolean = False             'This specifies if we want to bother a person about having an edit or budget warning
                Try
                    ' Accounts whose object part falls inside GlBeg..GlEnd skip verification; for
                    ' example with 1000..1999, "1500" is skipped and "2500" is verified. A
                    ' non-numeric value throws, leaves the flag False, and verification runs.
                    If CInt(Object1) >= CInt(ctlOption.Value.GlBeg) AndAlso CInt(Object1) <= CInt(ctlOption.Value.GlEnd) Then
                        booEditBudgetWarning = True
                    End If
                Catch ex As Exception
                End Try

                If Not booEditBudgetWarning Then
                    ' The total is sent as a string together with the account, fiscal year,
                    ' district and budget-check option; the returned two-character status decides
                    ' the outcome below.
                    listStatus = GlobalServerCalls.FundsVerification(EntryPoint._MySocketProxy, CurrentPO.Year, CurrentPO.District, paccounts(index).Amount.ToString, paccounts(index).Account, "PXENCS  ", _USERSEC_APYPMT.PXENCMBudgetCheckOpt)
                    ' Without override: BW asks Yes/No; SE asks Yes/No under PostSoft and is a
                    ' hard error in other post modes. Any status not named here passes.
                    If Not _booOverrideMode Then
                        If listStatus = "BW" Then
                            If MessageBox.Show("Warning: Insufficient funds on BB summary record for account: " & QSSac.Text & ".  Do you want to continue the save?", "Funds Verification", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                Return False
                            End If
                        ElseIf CurrentCO.PostMode = Requisition.BudgetCheckMode.PostSoft Then
                            If listStatus = "SE" Then
                                If MessageBox.Show("Warning: Insufficient funds on standard ACCOUNT record for account: " & QSSac.Text & ".  Do you want to continue the save?", "Funds Verification", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                    Return False
                                End If
                            End If
                        ElseIf listStatus = "SE" Then
                            MsgBox("Error: Insufficient funds on standard ACCOUNT record for account: " & QSSac.Text & ".", MsgBoxStyle.OkOnly, "Funds Verification")
                            Return False
                        End If
                    End If
                    ' BE and LE stop the save even in override mode.
                    If listStatus = "BE" Then
                        MsgBox("Error: Insufficient funds on BB summary record for account: " & QSSac.Text & ".", MsgBoxStyle.OkOnly, "Funds Verification")
                        Return False
                    ElseIf listStatus = "LE" Then
                        MsgBox("Error: Lockout found for acctclass - cannot post for account: " & QSSac.Text & ".", MsgBoxStyle.OkOnly, "Funds Verification")
                        Return False
                    ElseIf listStatus.Trim = "" Then
                        Return False
                    End If
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Resets _haveRecords first, so a failed lookup leaves Save disabled even if an earlier lookup
    ''' succeeded.
    ''' </summary>
    Private Sub GetRequisition()
        _haveRecords = False

        ' Both numbers are padded before comparing, so typing "123" for current PO "000123" is
        ' rejected; each rejection collapses the form and hides the grid.
        If txtPONumber.Text.PadLeft(6, "0"c) = CurrentPO.PONumber Then
            MsgBox("You must merge from a different PO.", MsgBoxStyle.OkOnly, "Merge Item")
            Size = New System.Drawing.Size(702, 300)
            grdMain.Visible = False
            EnableDisableFields()
            Exit Sub
        End If

        If txtReqNum.Text.PadLeft(6, "0"c) = CurrentPO.ReqNumber Then
            MsgBox("You must merge from a different PO.", MsgBoxStyle.OkOnly, "Merge Item")
            Size = New System.Drawing.Size(702, 300)
            grdMain.Visible = False
            EnableDisableFields()
            Exit Sub
        End If

        ' On success the code reads CurrentReq.PONumber and its items, so the lookup fills
        ' CurrentReq for LoadGrid and SaveData.
        If CurrentReq.RQNumberExist(UserDiNo, cboFY.SelectedValue.ToString, txtReqNum.Text.PadLeft(6, "0"c), txtPONumber.Text.PadLeft(6, "0"c)) Then
            _haveRecords = True
            DisplayStatus("Purchase Order " & CurrentReq.PONumber & " has been found.")
            Size = New System.Drawing.Size(702, 597)
            grdMain.Visible = True


            LoadGrid()
            ' For MPE the rule is enforced in the combo: delete is allowed only when the source
            ' has no PO; otherwise the option is forced to "N" and locked.
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
                If CurrentReq.MDPONumber = "000000" Then
                    cboDelete.Enabled = True
                Else
                    cboDelete.SelectedValue = "N"
                    cboDelete.Enabled = False
                End If
            End If
        Else
            MsgBox("No records were found for the entered Req/PO Number.", MsgBoxStyle.OkOnly, "Merge Item")
            Size = New System.Drawing.Size(702, 300)
            grdMain.Visible = False
        End If

        EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from CurrentReq, skipping items with status "D". rowCount tracks grid rows
    ''' separately from the item index; for statuses A, D, A the grid gets two rows with pointers 0
    ''' and 2.
    ''' </summary>
    Private Sub LoadGrid()
        Dim rowIndex As Integer = -1

        grdMain.Rows.Clear()

        Dim itemCount As Integer
        Dim rowCount As Integer = -1

        'Load the items
        Try
            If Not IsNothing(CurrentReq) Then
                itemCount = CurrentReq.ItemCount - 1
                rowIndex = 0
                Do While rowIndex <= itemCount
                    Try
                        ' A failure on one item skips only that item; the loop moves on.
                        If CurrentReq.ItemStatus(rowIndex) <> "D" Then
                            grdMain.AddRow()
                            rowCount += 1
                            grdMain.SetCellValue(1, rowCount, CurrentReq.ItemNumber(rowIndex))
                            grdMain.SetCellValue(2, rowCount, CurrentReq.ItemQuantity(rowIndex))
                            grdMain.SetCellValue(3, rowCount, CurrentReq.ItemUnitCost(rowIndex))
                            grdMain.SetCellValue(4, rowCount, CurrentReq.ItemDescription(rowIndex))
                            grdMain.SetCellValue(5, rowCount, rowIndex)
                        End If
                    Catch ex As Exception
                    End Try
                    rowIndex += 1
                Loop
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The order of the Add calls sets the column indexes the code relies on: 0 Select, 1 Item, 2
    ''' Qty, 3 Price, 4 Description, 5 hidden ItemPointer. Only Select is editable.
    ''' </summary>
    Private Sub FormatMainGrid()
        With grdMain
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToOrderColumns = True


            .Columns.Add(_CheckCol)
            .Columns(0).Name = "Select"
            .Columns(0).HeaderText = "Select"
            .Columns("Select").Width = 60
            .Columns("Select").ReadOnly = False
            .Columns("Select").Visible = True
            .Columns("Select").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns.Add("Item", "Item")
            .Columns("Item").HeaderText = "Item"
            .Columns("Item").Width = 70
            .Columns("Item").ReadOnly = True
            .Columns("Item").Visible = True
            .Columns("Item").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Item").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Qty", "Qty")
            .Columns("Qty").HeaderText = "Quantity"
            .Columns("Qty").Width = 70
            .Columns("Qty").ReadOnly = True
            .Columns("Qty").Visible = True
            .Columns("Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Qty").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Price", "Price")
            .Columns("Price").HeaderText = "Price"
            .Columns("Price").Width = 130
            .Columns("Price").ReadOnly = True
            .Columns("Price").Visible = True
            .Columns("Price").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Price").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Description", "Description")
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 300
            .Columns("Description").ReadOnly = True
            .Columns("Description").Visible = True
            .Columns("Description").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Description").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("ItemPointer", "ItemPointer")
            .Columns("ItemPointer").HeaderText = "ItemPointer"
            .Columns("ItemPointer").Width = 300
            .Columns("ItemPointer").ReadOnly = True
            .Columns("ItemPointer").Visible = False
            .Columns("ItemPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("ItemPointer").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With
    End Sub

    ''' <summary>
    ''' Compares the entered password with the district's override password; a match turns on
    ''' override mode, disables the menu item and labels the mode panel. A failed attempt turns
    ''' override mode off.
    ''' </summary>
    Private Sub ValidateOverride(alert As Boolean)
        frmOverridePassword.PromptForPassword(Me)
        Dim enteredPassword As String = frmOverridePassword.Password
        Dim systemOverridepassword As String = CurrentDistRecord.OveridePwd
        _booOverrideMode = (enteredPassword = systemOverridepassword)
        If _booOverrideMode Then
            mnuOverridePassword.Enabled = False
            _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
        End If

        If alert AndAlso Not _booOverrideMode Then
            MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Edit Item")
        End If
    End Sub

    ''' <summary>
    ''' The Paint handler on the message panel draws the requisition summary in place of plain text.
    ''' </summary>
    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORStatusStripMode.VERTICAL_STATUS_STRIP, Mode)
        _tslEmployee = _SSManager.MessagePanel
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel
        ssStatus.BringToFront()
    End Sub

    'Handles the paint event of the MessagePanel status strip, to impart coloring on the label.
    Private Sub PaintMessagePanel(sender As Object, e As PaintEventArgs)
        'The basics (brush, color, rectangle) here 
        Dim c As Color = Color.LightBlue
        Dim b As New SolidBrush(c)
        Dim c2 As Color = Color.Black
        Dim b2 As New SolidBrush(c2)

        'Erase and redraw the area.
        With _tslEmployee
            Dim r As Rectangle

            Dim FY As String = ""
            Dim RQ As String = ""
            Dim PO As String = ""
            Dim Vend As String = ""

            ' In modes other than add, the panel shows FY, RQ, PO and vendor; a PO of "000000" is
            ' shown as "PO: n/a". Errors leave the fields blank.
            If Not (Mode = DATA_FORM_MODE.ADD_MODE) Then
                Try
                    If Not IsNothing(CurrentPO.ReqNumber) Then
                        FY = "FY: " & CurrentPO.Year
                        RQ = "RQ: " & CurrentPO.ReqNumber
                        If CurrentPO.PONumber.Trim <> "000000" Then
                            PO = "PO: " & CurrentPO.PONumber
                        Else
                            PO = "PO: n/a"
                        End If
                        Vend = CurrentCO.DisplayVendorString
                    End If
                Catch ex As Exception
                End Try
            End If

            With e.Graphics
                r = _tslEmployee.ContentRectangle
                .FillRectangle(b, r)

                Dim size1 = .MeasureString(FY, _tslEmployee.Font)
                Dim size2 = .MeasureString(PO, _tslEmployee.Font)
                Dim size3 = .MeasureString(RQ, _tslEmployee.Font)
                Dim size4 = .MeasureString(Vend, _tslEmployee.Font)

                ' Draws the four strings left to right from x = 5, each followed by a 4-pixel gap,
                ' centered vertically in the panel.
                Dim leftCoord As Single = 5
                ' Vertically center the text and draw the text.
                .DrawString(FY, _tslEmployee.Font, b2, leftCoord, (r.Height - size1.Height) / 2)
                leftCoord += size1.Width + 4
                .DrawString(RQ, _tslEmployee.Font, b2, leftCoord, (r.Height - size2.Height) / 2)
                leftCoord += size3.Width + 4
                .DrawString(PO, _tslEmployee.Font, b2, leftCoord, (r.Height - size3.Height) / 2)
                leftCoord += size2.Width + 4
                .DrawString(Vend, _tslEmployee.Font, b2, leftCoord, (r.Height - size4.Height) / 2)
            End With
            ' Re-applies the caption and z-order on every repaint of the message panel.
            SetupFormCaption(Me, "Merge Items", UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")

            'Set z index for custom menus and toolstrips
            Controls.SetChildIndex(mnuMain, 4)
            Controls.SetChildIndex(tsMain, 3)

            ' Puts the override suffix back on each paint while override mode is active.
            If _booOverrideMode Then
                _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
            End If

        End With

        ' The brushes are created on every paint and released here.
        b.Dispose()
        b2.Dispose()
    End Sub

    Private Sub DisplayStatus(msg As String)
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' True as soon as any row's Select cell is checked; an empty grid gives False. EndEdit commits
    ''' the cell being edited so a just-toggled checkbox is counted.
    ''' </summary>
    Private Function IsDirty() As Boolean
        IsDirty = False
        For rowIndex As Integer = 0 To grdMain.RowCount - 1
            Dim valueRead As Boolean = False
            Try
                grdMain.EndEdit()
                valueRead = CBool(grdMain.GetCellValue(0, rowIndex))
            Catch ex As Exception
            End Try
            If valueRead Then
                Return True
            End If
        Next
    End Function

    Private Sub EnableDisableFields()
        ' Save is enabled only after a successful lookup with at least one row checked; a global
        ' security flag of "R" turns it off regardless.
        If _haveRecords And IsDirty() Then
            mnuSave.Enabled = True
            tsbSave.Enabled = True
        Else
            mnuSave.Enabled = False
            tsbSave.Enabled = False
        End If

        If __GlobalSecurityFlag = "R" Then
            mnuSave.Enabled = False
            tsbSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The FY list starts at 95, wraps from 99 to 00 and stops after 100 entries, giving 95, 96,
    ''' 97, 98, 99, 00, 01 ... 94. Each value is padded to two digits for both key and text.
    ''' </summary>
    Private Sub LoadDropDowns()
        With _dtFY
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim dr As DataRow
            Dim index As Integer = 94
            Dim itemCount As Integer = 0
            Do
                index += 1
                If index = 100 Then index = 0
                dr = .NewRow()
                dr("Key") = index.ToString.PadLeft(2, "0"c)
                dr("Description") = index.ToString.PadLeft(2, "0"c)
                .Rows.Add(dr)
                itemCount += 1
            Loop While itemCount <= 99
        End With


        With cboFY
            .Clear()
            .DataSource = _dtFY
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' If UserYear is not in the list, the exception is ignored and the combo keeps its
                ' default.
                .SelectedValue = UserYear.PadLeft(2, "0"c)
            Catch ex As Exception
            End Try
        End With
        With _dtItems
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim dr As DataRow
            ' QDBI servers get three options (N, Y, X), checked against the source PO in SaveData;
            ' others get only Y and N.
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
                dr = .NewRow()
                dr("Key") = "N"
                dr("Description") = "No change to source Req/PO"
                .Rows.Add(dr)
                dr = .NewRow()
                dr("Key") = "Y"
                dr("Description") = "Delete Source Requistion"
                .Rows.Add(dr)
                dr = .NewRow()
                dr("Key") = "X"
                dr("Description") = "Cancel Source PO"
                .Rows.Add(dr)
            Else
                dr = .NewRow()
                dr("Key") = "Y"
                dr("Description") = "Yes"
                .Rows.Add(dr)
                dr = .NewRow()
                dr("Key") = "N"
                dr("Description") = "No"
                .Rows.Add(dr)
            End If

        End With
        With cboDelete
            .Clear()
            .Width = 175
            .DataSource = _dtItems
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' Defaults to "N", the only option that runs the funds check in SaveData.
                cboDelete.SelectedValue = "N"
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Menu and toolbar commands share icons; the tooltips name the function keys.
    ''' </summary>
    Private Sub SetupMenuIcons()
        ' ReSharper disable StringLiteralTypo
        Icon = GetTELTANORIcon("icoGLAPPLICATION24")
        mnuProcess.ToolTipText = "Process [F2]"
        mnuProcess.Image = GetTELTANORIcon("icoWORKSTATIONDOWNLOAD24").ToBitmap
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
        cmnuInspect.Image = GetTELTANORIcon("icoSEARCH224").ToBitmap
        tsbInspect.Image = GetTELTANORIcon("icoSEARCH224").ToBitmap
        tsbSelectAll.Image = GetTELTANORIcon("icoCHECK24").ToBitmap
        tsbClearAll.Image = GetTELTANORIcon("icoREFRESH24").ToBitmap
        tsbProcess.ToolTipText = "Process [F2]"
        tsbProcess.Image = GetTELTANORIcon("icoWORKSTATIONDOWNLOAD24").ToBitmap
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
        ' ReSharper restore StringLiteralTypo
    End Sub
End Class
