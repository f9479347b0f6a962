Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal

''' <summary>
''' Dialog that replaces an account line of the change order's PO or moves part of a line to a
''' new account. It lists the PO's encumbered lines (GetPOCOAccounts, 06/02). On each changeable
''' line the user enters a new account and the amount to move, which starts at the line's
''' balance: moving the whole balance replaces the account, moving less adds the new account
''' beside it. Save sends the XO record, then validates and commits the changes (06/01).
''' </summary>
Public Class frmChangeAccount

    ''' <summary>
    ''' Grid columns by index; FormatMainGrid adds them in this order.
    ''' </summary>
    Private Const CLine As Integer = 0
    Private Const CAccount As Integer = 1
    Private Const CEncAmount As Integer = 2
    Private Const CBalAmount As Integer = 3
    Private Const CStatus As Integer = 4
    Private Const CNewAccount As Integer = 5
    Private Const CAmount As Integer = 6
    ''' <summary>
    ''' Hidden column with the unformatted account class as it was read. SaveData compares the new
    ''' account with it and sends it as the from account, because CAccount holds only the display
    ''' form.
    ''' </summary>
    Private Const CAcctClass As Integer = 7

    ''' <summary>
    ''' Setting Mode also refreshes the save buttons.
    ''' </summary>
    Public Property Mode As DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(value As DATA_FORM_MODE)
            _Mode = value
            ' This also runs from the constructor. It works there because InitializeComponent has
            ' already created the menu and toolbar items it enables.
            EnableDisableFields()
        End Set
    End Property

    ''' <summary>
    ''' Only the Mode property reads this directly. setUpStatusStrips passes its value on to the
    ''' status strip manager.
    ''' </summary>
    Private _Mode As DATA_FORM_MODE
    Private _SSManager As TELTANORStatusStripManager
    Private _tslEmployee As ToolStripStatusLabel
    ''' <summary>
    ''' Filled by Initialize in the constructor. That call must come before Load, which reads
    ''' ReplaceAddAcctsEnabled from it.
    ''' </summary>
    Private _USERSEC_POCO As UserSecurityManager.USERSEC_POCO
    ''' <summary>
    ''' Set by edits to the two editable columns. Cleared after a load, Clear All or a successful
    ''' save. It controls Save, Clear All and the prompt when the form closes.
    ''' </summary>
    Private _IsDirty As Boolean = False
    ''' <summary>
    ''' True while LoadAccounts clears and writes cells, so the two grid change handlers do not
    ''' count that work as an edit.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    Private _AcctCol As New TELTANORAccountClassColumn
    Private _AmountCol As New TELTANORMoneyTextBoxColumn
    ''' <summary>
    ''' Never shown. It converts between the raw account class (ClipText) and its display form.
    ''' LoadAccounts sets ClipText to read FormattedText, and SaveData sets Text to read ClipText.
    ''' </summary>
    Private internalAcctControl As New TELTANORAccountClassEditingControl

    ''' <summary>
    ''' Supplies the account lines, the district, year, requisition and PO, and the three server
    ''' calls that SaveData makes.
    ''' </summary>
    Private CurrentCO As ChangeOrder

    Public Sub New(ByRef CO As ChangeOrder)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CurrentCO = CO
        _USERSEC_POCO.Initialize()
        Mode = DATA_FORM_MODE.EDIT_MODE
    End Sub

    ''' <summary>
    ''' Without POCO account rights the form closes from Load and nothing is read.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs before the security check, so it happens even when Load then closes the form.
        Call CloseProgress()

        If Not _USERSEC_POCO.ReplaceAddAcctsEnabled Then
            MsgBox("Replacing or adding accounts is not enabled in POCO security.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
            Me.Close()
            Exit Sub
        End If

        SetupFormCaption(Me, "Replace/Add Accounts", UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")

        'Set z index for custom menus and toolstrips
        Controls.SetChildIndex(mnuMain, 4)
        Controls.SetChildIndex(tsMain, 3)

        SetupToolbar()
        SetupMenuIcons()
        setUpStatusStrips()

        'Read saved size and position values
        LoadFormSettings(Me, 916, 480, "")

        grdMain.FileSaveLocation = TELTANORPathDataIXSARIXUser & "\temp\"
        ' FormatMainGrid must run before LoadGridSettings, because saved settings can only apply
        ' to columns that already exist. It must also run before LoadAccounts, which writes cells
        ' by column index.
        FormatMainGrid()
        LoadGridSettings(grdMain, True, True, False, "frmChangeAccountGrid")

        LoadAccounts()

        ' Setting cells can leave the flag set, so it is cleared here. Save and Clear All
        ' therefore start disabled.
        _IsDirty = False
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Cancel keeps the form open. Yes saves and keeps the form open if the save fails. No closes
    ''' the form and drops the entries.
    ''' </summary>
    Private Sub frmChangeAccount_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If _IsDirty Then
            Dim response As DialogResult
            response = MessageBox.Show("You have unsaved changes. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If response = DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf response = DialogResult.Yes Then
                ' On success SaveData clears _IsDirty and closes the form itself. A failed save
                ' includes the case of no line with a new account, such as a line where only the
                ' amount was changed, so that case also keeps the form open.
                If Not SaveData() Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' Form and grid settings are saved only when the close goes ahead.
        SaveFormSettings(Me, "")
        SaveGridSettings(grdMain, True, True, True, "frmChangeAccountGrid")
    End Sub

    Private Sub frmChangeAccount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        DisplayStatus("")
    End Sub

    Private Sub grdMain_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles grdMain.CellValueChanged
        ' Filling the grid is not an edit.
        If _InitialLoad Then Exit Sub
        If e.ColumnIndex = CNewAccount OrElse e.ColumnIndex = CAmount Then
            _IsDirty = True
            EnableDisableFields()
        End If
    End Sub

    ''' <summary>
    ''' Fires as soon as a cell starts changing, before its value is committed. Save and Clear All
    ''' therefore enable while the user is still typing. Only the two editable columns can reach
    ''' this, because the other columns are read-only.
    ''' </summary>
    Private Sub grdMain_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles grdMain.CurrentCellDirtyStateChanged
        If _InitialLoad Then Exit Sub
        If grdMain.IsCurrentCellDirty Then
            _IsDirty = True
            EnableDisableFields()
        End If
    End Sub

    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles mnuSave.Click, tsbSave.Click
        ' The wait cursor marks a save in progress, so a repeated click during a save is ignored.
        If Not Cursor = Cursors.WaitCursor Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' The result is not used here. A successful SaveData has already closed the form,
                ' and a failed one has shown its own message or status.
                SaveData()
            Catch ex As Exception

            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub mnuClearAll_Click(sender As Object, e As EventArgs) Handles mnuClearAll.Click, tsbClearAll.Click
        ' Puts every line back as it was read.
        LoadAccounts()
        ' LoadAccounts does not mark rows dirty, but the flag may have been set by earlier edits.
        ' Clearing it here disables Save and Clear All again.
        _IsDirty = False
        EnableDisableFields()
    End Sub

    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click, tsbClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the PO's account lines and fills the grid. Lines the server marks as not changeable
    ''' are shown read-only.
    ''' </summary>
    Private Sub LoadAccounts()
        ' Set before ClearGrid so that clearing the grid and filling it are not counted as edits.
        _InitialLoad = True
        grdMain.ClearGrid()

        ' Reads from the server on every call, including Clear All. The lines then come from
        ' CurrentCO.ChangeAccounts.
        CurrentCO.GetPOCOAccounts()
        Dim accounts() As ChangeOrder.AccountData = CurrentCO.ChangeAccounts
        If IsNothing(accounts) Then
            DisplayStatus("No account lines were found for this purchase order.")
            ' Reset before the early exit. Otherwise later edits would never mark the form dirty.
            _InitialLoad = False
            Exit Sub
        End If

        ' The grid was just cleared and AddRow appends one row, so grid row idx always matches
        ' array entry idx.
        For idx As Integer = 0 To UBound(accounts)
            With accounts(idx)
                grdMain.AddRow()
                grdMain.SetCellValue(CLine, idx, .LineNo)
                internalAcctControl.ClipText = .AccountClass
                ' ClipText takes the raw class, and FormattedText gives the form shown to the
                ' user.
                grdMain.SetCellValue(CAccount, idx, internalAcctControl.FormattedText)
                grdMain.SetCellValue(CEncAmount, idx, .EncAmount)
                grdMain.SetCellValue(CBalAmount, idx, .BalAmount)
                grdMain.SetCellValue(CStatus, idx, .Status)
                grdMain.SetCellValue(CNewAccount, idx, "")
                ' The amount starts at the full balance. If a line has a balance of 500.00 and the
                ' user enters only a new account, 500.00 is moved and the account is replaced.
                ' Typing 200.00 instead moves 200.00 and keeps the old account for the rest.
                grdMain.SetCellValue(CAmount, idx, .BalAmount)
                grdMain.SetCellValue(CAcctClass, idx, .AccountClass)
                ' Lines the server marks as not changeable accept no input, so SaveData sees an
                ' empty new account for them and skips them.
                grdMain.Rows(idx).ReadOnly = Not .CanChange
            End With
        Next
        DisplayStatus("")
        _InitialLoad = False
    End Sub

    ''' <summary>
    ''' Collects the lines with a new account, checks them, then sends the XO record, validates
    ''' and commits. Only full success flags the caller to refresh and closes the form.
    ''' </summary>
    Private Function SaveData() As Boolean
        Try
            ' Commits any cell still being edited, so its value is read below. Errors here are
            ' ignored.
            grdMain.EndEdit()
        Catch ex As Exception
        End Try

        Dim holdRecords() As ChangeOrder.AcctChangeData = Nothing
        ' A value of -1 means no line has been collected yet. Each accepted line adds one, so two
        ' lines with new accounts end at 1, using array indexes 0 and 1.
        Dim recCount As Integer = -1
        For rowIndex As Integer = 0 To grdMain.RowCount - 1
            ' Concatenating "" turns an empty or null cell into "" before the trim test.
            Dim newAccount As String = CStr(grdMain.GetCellValue(CNewAccount, rowIndex) & "")
            If newAccount.Trim <> "" Then
                internalAcctControl.Text = newAccount
                ' The typed text goes in and the raw account class comes out, in the same form as
                ' the hidden CAcctClass column.
                Dim toAccount As String = internalAcctControl.ClipText
                Dim fromAccount As String = CStr(grdMain.GetCellValue(CAcctClass, rowIndex) & "")

                If toAccount.Trim = fromAccount.Trim Then
                    MsgBox("Line " & CStr(grdMain.GetCellValue(CLine, rowIndex)) & ": the new account is the account already on the line.", MsgBoxStyle.OkOnly, "Replace/Add Accounts")
                    GoToCell(CNewAccount, rowIndex)
                    Return False
                End If

                ' ValidAccount shows its own message. Like every check in this loop, the first
                ' failure ends the save with nothing sent.
                If Not ValidAccount(toAccount) Then
                    GoToCell(CNewAccount, rowIndex)
                    Return False
                End If

                Dim amount As Decimal = 0
                Dim balance As Decimal = 0
                Try
                    amount = CDec(grdMain.GetCellValue(CAmount, rowIndex))
                Catch ex As Exception
                    ' An empty or unreadable amount becomes 0, which the range check below
                    ' rejects.
                    amount = 0
                End Try
                Try
                    balance = CDec(grdMain.GetCellValue(CBalAmount, rowIndex))
                Catch ex As Exception
                    balance = 0
                End Try
                ' The amount moved comes out of the line's balance, so it can be neither zero nor
                ' more than that balance.
                If amount <= 0 OrElse amount > balance Then
                    ' With a balance of 500.00, both 0 and 500.01 are rejected, while 500.00
                    ' passes.
                    MsgBox("Line " & CStr(grdMain.GetCellValue(CLine, rowIndex)) & ": the amount must be greater than zero and not more than the line's balance.", MsgBoxStyle.OkOnly, "Replace/Add Accounts")
                    GoToCell(CAmount, rowIndex)
                    Return False
                End If

                recCount += 1
                ReDim Preserve holdRecords(recCount)
                With holdRecords(recCount)
                    .LineNo = CStr(grdMain.GetCellValue(CLine, rowIndex)).Trim
                    .FromAccount = fromAccount
                    .ToAccount = toAccount
                    ' Sent as a string with two decimals, for example 125.5 becomes "125.50".
                    .EncAmount = amount.ToString("0.00")
                End With
            End If
        Next

        ' No line has a new account, so nothing is sent to the server.
        If recCount < 0 Then
            DisplayStatus("No account changes have been entered, save ignored.")
            Return False
        End If

        ' The three calls run in order, and each runs only if the one before it returned True. If
        ' any fails, the form stays open with the failure status.
        If CurrentCO.XORecordSentToServer Then
            If CurrentCO.ValidAddReplaceAcct(holdRecords) Then
                If CurrentCO.UpdateAddReplaceAcct(holdRecords) Then
                    DisplayStatus("Account change successful.")
                    booUpdateOnReturn = True
                    ' Cleared before Close so that FormClosing does not ask to save again.
                    _IsDirty = False
                    Me.Close()
                    Return True
                End If
            End If
        End If
        DisplayStatus("Account change failed.")
        Return False
    End Function

    ''' <summary>
    ''' Checks the account against the chart of accounts of the change order's district and year.
    ''' </summary>
    Private Function ValidAccount(ByVal accountClass As String) As Boolean
        Dim strDistrict As String = ""
        Dim strYear As String = ""
        ' Converts the change order's district and year into the values the validator takes. On
        ' failure, whichever output is blank tells which message to show.
        If GetDiYr2digits(CurrentCO.District, CurrentCO.Year, strDistrict, strYear) = False Then
            If strDistrict = "" Then
                MessageBox.Show("non-numeric district number", "Validate Account", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf strYear = "" Then
                MessageBox.Show("non-numeric year", "Validate Account", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If

        DisplayStatus("validating account ...")
        ' The check is made for the "PO" context. When the account is invalid, the result's text
        ' becomes the message shown to the user.
        Dim validInfo As AccountClassValidator.AccountClassFullValidationInfo = AccountClassValidator.GetAccountClassFullValidationInfo(EntryPoint._MySocketProxy, strDistrict, strYear, "PO", accountClass)
        DisplayStatus("")
        If Not validInfo.IsValidAccount Then
            MsgBox(validInfo.ToString, MsgBoxStyle.OkOnly, "Replace/Add Accounts")
            Return False
        End If
        Return True
    End Function

    Private Sub GoToCell(ByVal column As Integer, ByVal row As Integer)
        ' Errors from moving the current cell are ignored. The caller has already reported the
        ' problem and returns False either way.
        Try
            grdMain.CurrentCell = grdMain.Rows(row).Cells(column)
            grdMain.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub EnableDisableFields()
        ' Save needs an entry. A global security flag of "R" disables it regardless.
        If _IsDirty AndAlso __GlobalSecurityFlag <> "R" Then
            mnuSave.Enabled = True
            tsbSave.Enabled = True
        Else
            mnuSave.Enabled = False
            tsbSave.Enabled = False
        End If
        ' Clear All follows only the dirty flag, so it stays available when the "R" flag disables
        ' Save.
        mnuClearAll.Enabled = _IsDirty
        tsbClearAll.Enabled = _IsDirty
    End Sub

    ''' <summary>
    ''' Other methods read cells by column index (see the constants). Keep this adding order.
    ''' Only the new account and the amount can be typed into.
    ''' </summary>
    Private Sub FormatMainGrid()
        With grdMain
            .GridFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .HeaderFont = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            ' Reordering by the user changes only DisplayIndex, not Index. The column-index
            ' constants still hold after a reorder.
            .AllowUserToOrderColumns = True

            .Columns.Add("Line", "Line")
            .Columns("Line").HeaderText = "Ln"
            .Columns("Line").Width = 35
            .Columns("Line").ReadOnly = True
            .Columns("Line").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Line").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Account", "Account")
            ' Uses the district's own title for the account column when a district record was
            ' found. Otherwise it keeps "Account".
            If _booDistrictFound Then
                .Columns("Account").HeaderText = CurrentDistRecord.AcctTitle
            End If
            .Columns("Account").Width = 250
            .Columns("Account").ReadOnly = True
            .Columns("Account").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Account").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Encumbered", "Encumbered")
            .Columns("Encumbered").Width = 110
            .Columns("Encumbered").ReadOnly = True
            .Columns("Encumbered").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Encumbered").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add("Balance", "Balance")
            .Columns("Balance").Width = 110
            .Columns("Balance").ReadOnly = True
            .Columns("Balance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Balance").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add("Status", "Status")
            .Columns("Status").Width = 150
            .Columns("Status").ReadOnly = True
            .Columns("Status").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Status").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'The new account uses the grid's account control, set up for the district.
            modGlobal.SetupGridAcct(grdMain, CurrentDistRecord)
            ' internalAcctControl gets the lookup setup as well, so the conversions in
            ' LoadAccounts and SaveData follow the same account format as the grid column.
            SetUpAccountLookup(internalAcctControl, False)
            .Columns.Add(_AcctCol)
            ' Naming the column here lets the following lines address it as "NewAccount".
            .Columns(CNewAccount).Name = "NewAccount"
            .Columns(CNewAccount).HeaderText = "New Account"
            .Columns("NewAccount").Width = 250
            .Columns("NewAccount").ReadOnly = False
            .Columns("NewAccount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("NewAccount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            grdMain.GlobalMoneyTextBox.DisplayZeroWhenEmpty = False
            grdMain.GlobalMoneyTextBox.DisplayDollarSign = False
            grdMain.GlobalMoneyTextBox.DisplayCommas = True
            grdMain.GlobalMoneyTextBox.MoneyPrecision = 2
            ' The amount editor takes no negatives and two decimals. This matches the range check
            ' and the "0.00" string that SaveData builds.
            grdMain.GlobalMoneyTextBox.AllowNegativeNumbers = False
            .Columns.Add(_AmountCol)
            .Columns(CAmount).Name = "Amount"
            .Columns(CAmount).HeaderText = "Amount to Move"
            .Columns("Amount").Width = 120
            .Columns("Amount").ReadOnly = False
            .Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Add("AcctClass", "AcctClass")
            .Columns("AcctClass").ReadOnly = True
            ' Hidden but required. SaveData reads the original account class from it.
            .Columns("AcctClass").Visible = False
        End With
    End Sub

    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORStatusStripManager(Me)
        ' The current Mode is passed to the status strip manager. The message panel it creates is
        ' painted by PaintMessagePanel.
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORStatusStripMode.EditPanel, Mode)
        _tslEmployee = _SSManager.MessagePanel
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel
        ssStatus.BringToFront()
    End Sub

    'Handles the paint event of the MessagePanel status strip, to impart coloring on the label.
    Private Sub PaintMessagePanel(sender As Object, e As PaintEventArgs)
        Dim b As New SolidBrush(Color.LightBlue)
        Dim b2 As New SolidBrush(Color.Black)

        Dim FY As String = ""
        Dim RQ As String = ""
        Dim PO As String = ""
        Dim Vend As String = ""

        Try
            ' With no requisition number, all four strings stay empty and the panel shows only its
            ' blue background.
            If Not IsNothing(CurrentCO.ReqNumber) Then
                FY = "FY: " & CurrentCO.Year
                RQ = "RQ: " & CurrentCO.ReqNumber
                ' A PO number of "000000" means there is none, and it is shown as "n/a".
                If CurrentCO.PONumber.Trim <> "000000" Then
                    PO = "PO: " & CurrentCO.PONumber
                Else
                    PO = "PO: n/a"
                End If
                ' Any error while building the strings is ignored. The parts already set are still
                ' drawn.
                Vend = CurrentCO.DisplayVendorString
            End If
        Catch ex As Exception
        End Try

        With e.Graphics
            Dim r As Rectangle = _tslEmployee.ContentRectangle
            .FillRectangle(b, r)

            Dim size1 = .MeasureString(FY, _tslEmployee.Font)
            Dim size2 = .MeasureString(RQ, _tslEmployee.Font)
            Dim size3 = .MeasureString(PO, _tslEmployee.Font)
            Dim size4 = .MeasureString(Vend, _tslEmployee.Font)

            ' Each part is drawn left to right, starting at x = 5, with a 4-pixel gap after each
            ' one. Each part is centred vertically: in a panel 22 high, text 14 high is drawn at y
            ' = (22 - 14) / 2 = 4.
            Dim leftCoord As Single = 5
            .DrawString(FY, _tslEmployee.Font, b2, leftCoord, (r.Height - size1.Height) / 2)
            leftCoord += size1.Width + 4
            .DrawString(RQ, _tslEmployee.Font, b2, leftCoord, (r.Height - size2.Height) / 2)
            leftCoord += size2.Width + 4
            .DrawString(PO, _tslEmployee.Font, b2, leftCoord, (r.Height - size3.Height) / 2)
            leftCoord += size3.Width + 4
            .DrawString(Vend, _tslEmployee.Font, b2, leftCoord, (r.Height - size4.Height) / 2)
        End With
        ' The brushes are created on every paint, so they are disposed here.
        b.Dispose()
        b2.Dispose()
    End Sub

    Private Sub DisplayStatus(msg As String)
        ' Other methods write all status and progress messages through this. Passing "" clears the
        ' message.
        tslStatus.Text = msg
    End Sub

    Private Sub SetupToolbar()
        ' The menu items use the same icons, set up in SetupMenuIcons.
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbClearAll.ToolTipText = "Clear All [F8]"
        tsbClearAll.Image = GetTELTANORIcon("icoREFRESH24").ToBitmap
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
    End Sub

    Private Sub SetupMenuIcons()
        ' The form icon is set here, during Load, together with the menu icons.
        Icon = GetTELTANORIcon("icoGLAPPLICATION24")
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap
        mnuClearAll.Image = GetTELTANORIcon("icoREFRESH24").ToBitmap
        mnuPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
    End Sub
End Class
