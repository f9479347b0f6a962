' Runs the item-entry form for one requisition. The form is built with server-dependent input
' limits and layout, fills its dropdowns and requisition in Load, and keeps a dirty flag that
' nearly every edit sets. The Save, Close and Cancel paths test that flag before committing,
' deleting or closing. Toolbar and menu handlers share a wait-cursor guard, so a click that
' arrives while another handler is still running is ignored. Line totals are recomputed whenever a
' quantity, cost or discount value is accepted.
Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports QSSNETPOReqLookup
Imports QSSNETControls
Partial Public Class frmRQItem
    Inherits System.Windows.Forms.Form

#Region "Public Declarations"
    ''' <summary>
    ''' The requisition being edited. The constructor replaces this with the caller's instance, so
    ''' the default one created here is only a placeholder until then.
    ''' </summary>
    Public CurrentReq As New Requisition
#End Region

#Region "Private Declarations"
    ''' <summary>
    ''' Holds the five lookup tables below. They are created empty by these initializers, which run
    ''' before the constructor body, so they exist by the time LoadDropDowns runs in Load.
    ''' </summary>
    Private _dsDropDownLists As New DataSet("DropDownList")
    Private _dtPrint As DataTable = _dsDropDownLists.Tables.Add("Print")
    Private _dtDiscount As DataTable = _dsDropDownLists.Tables.Add("Discount")
    Private _dtSplit As DataTable = _dsDropDownLists.Tables.Add("Split")
    Private _dtTax As DataTable = _dsDropDownLists.Tables.Add("Tax")
    Private _dtFA As DataTable = _dsDropDownLists.Tables.Add("FA")
    ''' <summary>
    ''' Index of the item within CurrentReq that the form currently shows. Commit, delete and
    ''' navigation all act on this index.
    ''' </summary>
    Private _ItemPointer As Integer = 0
    ''' <summary>
    ''' Set by almost every edit handler. FormClosing and the Commit Update button test it to decide
    ''' whether a commit or a prompt is needed.
    ''' </summary>
    Private _IsDirty As Boolean = False
    ''' <summary>
    ''' While True, grdMain_Dirty ignores grid changes, so filling the grid does not mark the item
    ''' as edited.
    ''' </summary>
    Private _InitialLoad As Boolean = False
    Private _BlankLines As Integer = 60

    Private _AcctCol As New TELTANORAccountClassColumn
    Private _ItemAmountCol As New TELTANORMoneyTextBoxColumn
    Private _ItemPercentCol As New TELTANORMoneyTextBoxColumn
    Private _AmountCol As New TELTANORMoneyTextBoxColumn
    Private _PercentCol As New TELTANORMoneyTextBoxColumn
    Private internalAcctControl As New TELTANORAccountClassEditingControl

    ''' <summary>
    ''' Toggled by the Edit Discount menu item. EnableDisableFields runs right after the toggle, and
    ''' cboDiscountFlag or cboPrint gets focus depending on the new value.
    ''' </summary>
    Private _booDiscountMode As Boolean = False

    ''' <summary>
    ''' Filled only in edit mode during Load, from the requisition's district and four-digit fiscal
    ''' year.
    ''' </summary>
    Private _FAObjectRanges As New GlobalServerCalls.FAData
    ''' <summary>
    ''' True only when the description text measures at exactly a 1.25 ratio, as tested in the
    ''' constructor.
    ''' </summary>
    Private _ViewSizeIs125 As Boolean = False
    ''' <summary>
    ''' Tax flag passed in by the caller. Any value other than "B" overrides the tax flag that the
    ''' Shipping print option would otherwise pick.
    ''' </summary>
    Private _TaxDefault As String = "B"

#End Region

#Region "Constructor"
    'Form loading
    Public Sub New(ByVal mode As DATA_FORM_MODE, ByRef req As Requisition, ByVal TaxDefault As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ClearDates(Me)
        ' ClearDates runs before the mode, requisition and pointer are assigned. The pointer
        ' starts at 0, and Load then moves it to the requisition's first valid item.
        _TaxDefault = TaxDefault
        Me.Mode = mode
        Me.CurrentReq = req
        Me.ItemPointer = 0


        ' On an "MPE" server the quantity is a whole number of up to 6 digits. Elsewhere it is 6
        ' whole digits, or 8 characters with 2 decimals when fractional quantities are allowed.
        ' Unit cost gets one fewer integer digit on "MPE".
        If _MySocketProxy.ServerDataType.Trim = "MPE" Then

            With txtQuantity

                .AllowNegativeNumbers = False
                .DisplayCommas = False
                .DisplayDollarSign = False
                .DisplayZeroWhenEmpty = False
                .MoneyPrecision = 0
                .UnformattedLength = 6

            End With

            With txtUnitCost

                .MaxAmount = 99999999.9999
                .MinAmount = -99999999.9999

            End With

        Else

            With txtQuantity

                If UserSecurityManager.USERSEC_POXQTY.UseFractionalQty = True Then

                    .AllowNegativeNumbers = False
                    .DisplayCommas = False
                    .DisplayDollarSign = False
                    .DisplayZeroWhenEmpty = False
                    .MoneyPrecision = 2
                    .UnformattedLength = 8

                Else

                    .AllowNegativeNumbers = False
                    .DisplayCommas = False
                    .DisplayDollarSign = False
                    .DisplayZeroWhenEmpty = False
                    .MoneyPrecision = 0
                    .UnformattedLength = 6

                End If

            End With

            With txtUnitCost

                .MaxAmount = 999999999.9999
                .MinAmount = -999999999.9999

            End With

        End If

        ' On "MPE" the description box is moved and enlarged into the space used by the discount
        ' controls, which are all hidden along with their menu item.
        If _MySocketProxy.ServerDataType.Trim = "MPE" Then

            lblLinesRemaining.Location = New Point(498, 90)
            lblDescription.Location = New Point(317, 90)
            txtDesc.Location = New Point(317, 107)
            txtDesc.Size = New Size(277, 167)

            Me.cboDiscountFlag.Visible = False
            Me.lblDiscountFlag.Visible = False
            Me.lblDiscount.Visible = False
            Me.lblPercent.Visible = False
            Me.txtDiscountPercent.Visible = False
            Me.lblDiscountAmount.Visible = False
            Me.txtDiscountAmount.Visible = False
            Me.mnuEditDiscount.Visible = False

        End If

        _ViewSizeIs125 = False
        If _MySocketProxy.ServerDataType.Trim = "MPE" Then
            ' The same fixed-pitch font is applied on both branches. Only the sample string length
            ' and the divisor differ.
            Me.txtDesc.Font = New Font("Courier New", 8.25F, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
            Using g As Graphics = Me.txtDesc.CreateGraphics
                ' The measured width is divided by a fixed constant and rounded to two places. For
                ' example, a ratio of 1.2549 rounds to 1.25 and sets the flag, while 1.2551 rounds
                ' to 1.26 and leaves it False.
                Select Case System.Math.Round(g.MeasureString("123456789012345678901234567890123456", Me.txtDesc.Font).Width / 248.4596, 2, MidpointRounding.AwayFromZero)
                    Case 1.25
                        _ViewSizeIs125 = True
                End Select
            End Using
        Else
            Me.txtDesc.Font = New Font("Courier New", 8.25F, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
            Using g As Graphics = Me.txtDesc.CreateGraphics
                Select Case System.Math.Round(g.MeasureString("123456789012345678901234567890123456789012345678901234567890", Me.txtDesc.Font).Width / 411.654877, 2, MidpointRounding.AwayFromZero)
                    Case 1.25
                        _ViewSizeIs125 = True
                End Select
            End Using
        End If

        ' Upper-case entry is enforced separately for the unit and description fields, each by its
        ' own security setting.
        If UserSecurityManager.USERSEC_PXRQTXT.ItemUnit = True Then
            txtUnit.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.ItemDesc = True Then
            txtDesc.EnforceUpperCase = True
        End If

    End Sub

    Private Sub frmRQItem_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        ' Any key press or mouse movement over the form clears the status bar message.
        DisplayStatus("")
    End Sub

    Private Sub frmRQItem_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        DisplayStatus("")
    End Sub

#End Region

#Region "Page and Close Events"

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Closes the progress display left open by the caller before settings, toolbars and grids
        ' are set up.
        TELTANORGlobal.CloseProgress()

        LoadSettings()

        SetupToolbar()
        SetupMenuIcons()
        setUpStatusStrips()

        grdMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        grdItems.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"

        'Apply column settings to grids
        FormatMainGrid()

        ' Dropdown tables are loaded before the pointer is moved and the requisition is loaded.
        LoadDropDowns()

        'Get FA object ranges
        If Me.Mode = DATA_FORM_MODE.DataFormModeEdit Then
            _FAObjectRanges.District = CurrentReq.District
            ' GetFourDigitYear converts the requisition's year before the record lookup fills
            ' _FAObjectRanges in place.
            _FAObjectRanges.FiscalYear = GetFourDigitYear(CurrentReq.Year)
            GlobalServerCalls.GetFAORecord(_FAObjectRanges)
        End If

        ItemPointer = CurrentReq.FirstValidItem

        LoadRequisition()

        ' When the requisition is being copied, default values are not applied over the loaded
        ' item.
        If CurrentReq.MakingCopy = False Then LoadDefaultValues()
    End Sub

    Private Sub frmRQItem_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        'Check if there is unsaved item
        If _IsDirty = True Then
            ' Cancel keeps the form open. Yes keeps it open only if the commit fails. No discards
            ' the edits and deletes the current item when the requisition's default indexer
            ' returns True for it.
            Dim result As DialogResult = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If result = System.Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
            ElseIf result = DialogResult.Yes Then
                If CommitData(True) = False Then
                    e.Cancel = True
                End If
            ElseIf result = DialogResult.No Then
                'If this is a new line that hasn't been commited and is not the first line, delete it
                If CurrentReq(ItemPointer) = True Then
                    CurrentReq.DeleteItem(ItemPointer)
                End If
            End If
        End If

        ' Settings are saved on every closing attempt, including ones cancelled above.
        SaveSettings()
    End Sub

#End Region

#Region "Control Events"

#Region "Grid Events"
    ''' <summary>
    ''' Column 0 is compared as integers so that, for example, 9 sorts before 10 rather than after
    ''' it as text would. A value that fails conversion counts as 0. Other columns fall back to the
    ''' grid's default comparison because Handled stays False.
    ''' </summary>
    Private Sub grdItems_SortCompare(ByVal sender As Object, ByVal e As DataGridViewSortCompareEventArgs) Handles grdItems.SortCompare
        Dim xVal As Integer, yVal As Integer

        If e.Column.Index = 0 Then
            Try
                xVal = CInt(e.CellValue1)
            Catch ex As Exception

            End Try

            Try
                yVal = CInt(e.CellValue2)
            Catch ex As Exception

            End Try

            If xVal = yVal Then
                e.SortResult = 0
            ElseIf yVal > xVal Then
                e.SortResult = -1
            Else
                e.SortResult = 1
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only edits in grid columns 2 and 3 mark the item dirty, and none do during the initial load.
    ''' Errors are swallowed so a grid event cannot break editing.
    ''' </summary>
    Private Sub grdMain_Dirty(ByVal Reason As String) Handles grdMain.Dirty
        Try
            If _InitialLoad = True Then Exit Sub

            If grdMain.GetCurrentColumn = 2 Then
                _IsDirty = True
                EnableDisableFields()
            End If
            If grdMain.GetCurrentColumn = 3 Then
                _IsDirty = True
                EnableDisableFields()
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region "Context Menu Events"

    Private Sub mnuOKToCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOKToCopy.Click, tsbOKToCopy.Click
        ' Returns at once if a handler is already running. The Finally block always restores the
        ' normal cursor.
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            ' Runs the stores lookup on demand, the same lookup that stock number validation runs
            ' automatically when OK to Copy is not in use.
            GetStoresInformation()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuMoveLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveLines.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor

            ' Toggles focus between the description box and the print combo.
            If Me.ActiveControl.Name = txtDesc.Name Then
                Try
                    cboPrint.Focus()
                Catch ex As Exception

                End Try
            Else
                Try
                    txtDesc.Focus()
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Menu Bar Events"

    Private Sub mnuSmall_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSmall.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            ' The size code is stored in the shared setting before ResizeDescriptionField is
            ' called. The medium and large handlers below use "2" and "3".
            frmRQItemDesc = "1"
            ResizeDescriptionField()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuMedium_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMedium.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            frmRQItemDesc = "2"
            ResizeDescriptionField()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuLarge_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLarge.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            frmRQItemDesc = "3"
            ResizeDescriptionField()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    'These controls set the dirty flags when text is entered
    'Conditionals within EnableDisableFields procedure controls accessibility to other fields
    Private Sub txtUnit_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtUnit.TextChanged
        ' Each of these handlers re-evaluates field access immediately, so enabling follows the
        ' text as it is typed.
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtUnitCost_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtUnitCost.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub cboTax_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTax.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtStockNum_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtStockNum.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub cboFA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFA.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtDiscountPercent_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDiscountPercent.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtDiscountAmount_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDiscountAmount.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtQuantity_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtQuantity.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

#Region "Toolbar and Menu Bar Events"

    Private Sub tsbCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbCancel.Click, mnuCancel.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            ' Removes the current item from the requisition, whether or not it was committed, and
            ' then shows the previous item.
            CurrentReq.DeleteItem(ItemPointer)
            GoToPreviousItem()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuEditDiscount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditDiscount.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            If DiscountMode = True Then
                DiscountMode = False
            Else
                DiscountMode = True
            End If

            ' Fields are enabled or disabled for the new mode before focus moves, so the focus
            ' target is already in its final state.
            EnableDisableFields()

            Try

                If DiscountMode = True Then
                    Me.cboDiscountFlag.Focus()
                Else
                    Me.cboPrint.Focus()
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuProcessDesc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProcessDesc.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            'Run twice.  Needed for some odd reason when adding new lines, description line break returns are lost on the first pass
            ProcessMessage()
            ProcessMessage()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Flags "N", "P" and "D" zero both discount fields. "G" copies the requisition-wide discount
    ''' into the percent field and leaves the amount unchanged. A missing selection leaves the text
    ''' empty, so no branch runs.
    ''' </summary>
    Private Sub cboDiscountFlag_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDiscountFlag.SelectedIndexChanged
        _IsDirty = True

        Dim strSelected As String = ""
        Try
            strSelected = cboDiscountFlag.SelectedValue.ToString.Trim
        Catch ex As Exception
        End Try
        If strSelected = "N" Then
            txtDiscountAmount.ClipText = "0.00"
            txtDiscountPercent.ClipText = "0.00"
            ' Totals are recomputed here and again in the SelectedValueChanged handler below.
            ComputeTotalCost()
        End If
        If strSelected = "G" Then
            txtDiscountPercent.ClipText = CurrentReq.Discount
            ComputeTotalCost()
        End If
        If strSelected = "P" Then
            txtDiscountAmount.ClipText = "0.00"
            txtDiscountPercent.ClipText = "0.00"
            ComputeTotalCost()
        End If
        If strSelected = "D" Then
            txtDiscountAmount.ClipText = "0.00"
            txtDiscountPercent.ClipText = "0.00"
            ComputeTotalCost()
        End If
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' The new line is added only after a successful commit. It is marked dirty so that closing
    ''' without saving prompts, and answering No there can remove it.
    ''' </summary>
    Private Sub tsbSaveAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSaveAdd.Click, mnuSaveAdd.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            'Commit changes.  If successful get a new line and put default values into it
            If CommitData(False) = True Then
                CurrentReq.AddNewItem(False)
                GoToLastItem()
                LoadDefaultValues()
                Try
                    Me.cboPrint.Focus()
                Catch ex As Exception

                End Try
                _IsDirty = True
                EnableDisableFields()
            End If
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdd.Click, tsbAdd.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor

            ' Adds a line without committing the one being left.
            CurrentReq.AddNewItem(False)
            GoToLastItem()
            LoadDefaultValues()
            Try
                Me.cboPrint.Focus()
            Catch ex As Exception

            End Try
            _IsDirty = True
            EnableDisableFields()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Compute Line Totals"

    ''' <summary>
    ''' Totals are recomputed only after a value is accepted (Validated), not on every keystroke.
    ''' </summary>
    Private Sub cboDiscountFlag_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDiscountFlag.SelectedValueChanged
        ComputeTotalCost()
    End Sub
    Private Sub txtDiscountAmount_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtDiscountAmount.Validated
        ComputeTotalCost()
    End Sub
    Private Sub txtDiscountPercent_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtDiscountPercent.Validated
        ComputeTotalCost()
    End Sub
    Private Sub txtQuantity_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtQuantity.Validated
        ComputeTotalCost()
    End Sub
    Private Sub txtUnitCost_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtUnitCost.Validated
        ComputeTotalCost()
    End Sub

#End Region

    ''' <summary>
    ''' Stock numbers are left-padded with zeros to six characters, for example "123" becomes
    ''' "000123". Empty or blank text is left unchanged.
    ''' </summary>
    Private Sub txtStockNum_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtStockNum.Validating
        'Pad out leading 0's in stock number
        If txtStockNum.Text.Trim <> "" Then txtStockNum.Text = txtStockNum.Text.PadLeft(6, "0"c)

        'If Stores enabled and OK to copy is not set, try to get a valid stock number default values
        If UserSecurityManager.USERSEC_PXSTORES.StoresEnabled = True AndAlso UserSecurityManager.USERSEC_PXSTORES.UseOKToCopy = False Then GetStoresInformation()
    End Sub

    'These methods handle the toolbar and menu bar click events
    Private Sub tsbCommit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommit.Click, tsbCommit.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor

            CommitData(False)
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbCommitClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommitClose.Click, tsbCommitClose.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            If CommitData(False) = True Then Me.Close()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsbCommitUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommitUpdate.Click, tsbCommitUpdate.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            ' The reload flag is set only after a successful commit, or when there is nothing to
            ' commit. A failed commit leaves the form open and the flag unchanged.
            If _IsDirty = True Then
                If CommitData(False) = True Then
                    'Set a global flag to reload the PO main screen on close
                    booUpdateOnReturn = True
                    Me.Close()
                End If
            Else
                booUpdateOnReturn = True
                Me.Close()
            End If
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' "D" and "N" blank every field except the print flag. "S" fills a shipping line with quantity
    ''' 1, the fixed description, no discount and no fixed-asset flag.
    ''' </summary>
    Private Sub cboPrint_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboPrint.SelectedIndexChanged
        _IsDirty = True
        Dim strSelected As String = ""

        Try
            strSelected = cboPrint.SelectedValue.ToString
        Catch ex As Exception

        End Try

        'Blank out fields except print flag
        If strSelected = "D" Or strSelected = "N" Then
            ClearFieldsForDisplayLine()
        End If
        If strSelected = "S" Then
            txtQuantity.ClipText = "1"
            txtUnit.Text = ""
            txtDesc.Text = "Shipping/Handling"
            txtStockNum.Text = ""
            ' The tax flag follows the shipping setting unless a caller default other than "B"
            ' overrides it. For example, ShippingTaxFlag True with default "N" gives "N".
            If _USERSEC_PXENCD.ShippingTaxFlag = True Then
                cboTax.SelectedValue = "Y"
            Else
                cboTax.SelectedValue = "N"
            End If
            If _TaxDefault <> "B" Then
                cboTax.SelectedValue = _TaxDefault
            End If
            cboFA.SelectedValue = "N"
            cboDiscountFlag.SelectedValue = "N"
            txtDiscountAmount.ClipText = "0.0"
            txtDiscountPercent.ClipText = "0.0"
        End If
        EnableDisableFields()

    End Sub

#Region "Status Bar and Toolbar Events"

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMain.Click, mnuExit.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            ' Closing goes through FormClosing, so unsaved changes still prompt.
            Me.Close()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Printing"
    Private Sub mnuGridOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGridOutput.Click, tsbGridOutput.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            ' The modal dialog leaves its choice in strGridOutput. "Accounts" exports the account
            ' grid, "Items" exports the item grid, and any other value exports nothing.
            _frmSelectGrid = New frmSelectGrid
            Try
                _frmSelectGrid.ShowDialog(Me)
            Catch ex As Exception

            End Try
            If strGridOutput = "Accounts" Then
                grdMain.OutputGrid()
            End If
            If strGridOutput = "Items" Then
                grdItems.OutputGrid()
            End If
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsbPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try

            Me.Cursor = Cursors.WaitCursor
            ' Prints an image of the whole form.
            TELTANORFormPrinter.PrintForm(Me, True, True)
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#End Region

#End Region

End Class
