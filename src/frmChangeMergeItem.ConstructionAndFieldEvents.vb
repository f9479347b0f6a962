' Code-behind for the form that edits one item of a requisition, whose requisition object and item
' index are passed to the constructor. The constructor sets field limits, layout, font and
' upper-case rules from the server data type and user security flags. The Load handler then builds
' the toolbar, menus, grids and drop-downs and loads the requisition. Nearly every field-change
' handler sets the shared _IsDirty flag and calls EnableDisableFields, so control states follow
' each edit. Discount and quantity edits call ComputeTotalCost to refresh the total.
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangeMergeItem
    Inherits System.Windows.Forms.Form

#Region "Globals"

    '*******************************************************************
    '* Collected Pieces Form Level Variables
    '*
    Private _dsDropDownLists As New DataSet("DropDownList")
    Private _dtPrint As DataTable = _dsDropDownLists.Tables.Add("Print")
    Private _dtDiscount As DataTable = _dsDropDownLists.Tables.Add("Discount")
    Private _dtSplit As DataTable = _dsDropDownLists.Tables.Add("Split")
    Private _dtTax As DataTable = _dsDropDownLists.Tables.Add("Tax")
    Private _dtFA As DataTable = _dsDropDownLists.Tables.Add("FA")
    ''' <summary>
    ''' Replaced in the constructor by the requisition passed in, so this new instance only serves
    ''' until then.
    ''' </summary>
    Private CurrentReq As New Requisition
    ''' <summary>
    ''' Index of the requisition item being edited; set through ItemPointer in the constructor.
    ''' </summary>
    Private _ItemPointer As Integer = 0
    Private _booOverrideMode As Boolean = False
    ''' <summary>
    ''' Set by the change handlers below and cleared at the end of Form1_Load, so it is only true
    ''' after a user edit.
    ''' </summary>
    Private _IsDirty As Boolean = False
    Private _InitialLoad As Boolean = False
    Private _BlankLines As Integer = 60

    'Other Data Entry Variables
    Private _AcctCol As New TELTANORAccountClassColumn
    Private _ItemAmountCol As New TELTANORMoneyTextBoxColumn
    Private _ItemPercentCol As New TELTANORMoneyTextBoxColumn
    Private _AmountCol As New TELTANORMoneyTextBoxColumn
    Private _PercentCol As New TELTANORMoneyTextBoxColumn

    '****************************************************************
    '* Discount Mode Globals
    '*
    Private internalAcctControl As New TELTANORAccountClassEditingControl
    ''' <summary>
    ''' Read by the handlers that switch discount mode; setting it does not refresh the controls, so
    ''' callers follow it with EnableDisableFields, as mnuEditDiscount_Click does.
    ''' </summary>
    Public Property DiscountMode() As Boolean
        '****************************************************************
        '* Passed Allocation Mode Variables
        '*
        Get
            Return _booDiscountMode
        End Get
        Set(ByVal value As Boolean)
            _booDiscountMode = value
        End Set
    End Property
    Private _booDiscountMode As Boolean = False
    Private booSaveAndReturn As Boolean = False
    Public Property ItemPointer() As Integer
        '****************************************************************
        '* Passed Allocation Mode Variables
        '*
        Get
            Return _ItemPointer
        End Get
        Set(ByVal value As Integer)
            _ItemPointer = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the mode refreshes control states at once, so a mode change takes effect without a
    ''' separate call.
    ''' </summary>
    Public Property Mode() As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        '****************************************************************
        '* Form Visual Mode
        '*
        Get
            Return _Mode
        End Get
        Set(ByVal value As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            _Mode = value
            EnableDisableFields()
        End Set
    End Property
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Mode is assigned before req and ItemPtr are stored, so the EnableDisableFields call made by
    ''' the Mode setter runs while CurrentReq is still the default new Requisition; Form1_Load calls
    ''' it again once the data is loaded.
    ''' </summary>
    Public Sub New(ByVal dataMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, ByRef req As Requisition, ByVal ItemPtr As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ClearDates(Me)
        Mode = dataMode
        CurrentReq = req
        ItemPointer = ItemPtr

        '*****************************************************************************
        '* Set up the quantity and unit cost fields for the server type
        '*
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
            ' With the "MPE" server type, quantities are whole, non-negative numbers of at most 6
            ' unformatted characters.
            With txtQuantity
                .AllowNegativeNumbers = False
                .DisplayCommas = False
                .DisplayDollarSign = False
                .DisplayZeroWhenEmpty = False
                .MoneyPrecision = 0
                .UnformattedLength = 6
            End With
            With txtUnitCost
                ' Unit cost is limited to plus or minus 99,999,999.9999 here, one digit fewer than
                ' the 999,999,999.9999 limit used for other server types.
                .MaxAmount = 99999999.9999
                .MinAmount = -99999999.9999
            End With
        Else
            With txtQuantity
                ' Other server types allow a quantity with 2 decimals and 8 unformatted characters
                ' only when the user's quantity security flag permits fractions; otherwise it
                ' matches the whole-number setup above.
                If UserSecurityManager.USERSEC_POXQTY.UseFractionalQty Then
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

        '*****************************************************************************
        '* Hide the discount fields and widen the description
        '*
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
            ' With the "MPE" server type the discount controls are hidden and the description box
            ' is moved and resized into the space they leave.
            lblLinesRemaining.Location = New System.Drawing.Point(498, 90)
            lblDescription.Location = New System.Drawing.Point(317, 90)
            txtDesc.Location = New System.Drawing.Point(317, 107)
            txtDesc.Size = New System.Drawing.Size(277, 167)
            cboDiscountFlag.Visible = False
            lblDiscountFlag.Visible = False
            lblDiscount.Visible = False
            lblPercent.Visible = False
            txtDiscountPercent.Visible = False
            lblDiscountAmount.Visible = False
            txtDiscountAmount.Visible = False
        End If

        '*****************************************************************************
        '* Determine whether the display is scaled to 125 percent
        '*
        _ViewSizeIs125 = False
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
            ' Courier New is fixed-width, so the measured width of the 36-character string grows
            ' with display scaling alone.
            txtDesc.Font = New System.Drawing.Font("Courier New", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Dim stringSize As System.Drawing.SizeF
            Using g As System.Drawing.Graphics = txtDesc.CreateGraphics()
                stringSize = g.MeasureString("123456789012345678901234567890123456", txtDesc.Font)
            End Using
            ' The measured width is divided by a fixed reference width and rounded to two places;
            ' only an exact 1.25 sets the flag. For example a width of 310.0 gives 1.2477, which
            ' rounds to 1.25, while 309.0 gives 1.2437, which rounds to 1.24 and leaves it false.
            If Math.Round(stringSize.Width / 248.4596, 2, MidpointRounding.AwayFromZero) = 1.25 Then
                _ViewSizeIs125 = True
            End If
        Else
            txtDesc.Font = New System.Drawing.Font("Courier New", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Using g As System.Drawing.Graphics = txtDesc.CreateGraphics()
                ' Same test for other server types, using a 60-character string and its own
                ' reference width.
                If Math.Round(g.MeasureString("123456789012345678901234567890123456789012345678901234567890", txtDesc.Font).Width / 411.654877, 2, MidpointRounding.AwayFromZero) = 1.25 Then
                    _ViewSizeIs125 = True
                End If
            End Using
        End If

        '*****************************************************************************
        '* Enforce upper case where security requires it
        '*
        If UserSecurityManager.USERSEC_PXRQTXT.ItemUnit Then
            txtUnit.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.ItemDesc Then
            txtDesc.EnforceUpperCase = True
        End If
    End Sub

#End Region

#Region "Form Control Events"

    ''' <summary>
    ''' Any key press or mouse movement over the form clears the status message, so stale messages
    ''' vanish once the user acts.
    ''' </summary>
    Private Sub frmChangeMergeItem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        DisplayStatus("")
    End Sub
    ''' <summary>
    ''' Despite its name this runs on MouseMove, so it fires on every movement of the pointer over
    ''' the form.
    ''' </summary>
    Private Sub frmChangeMergeItem_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        DisplayStatus("")
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '*****************************************************************************
        '* Description: This procedure is called when the form initially loads
        '*
        '*****************************************************************************
        TELTANORGlobal.CloseProgress()

        ' Settings are loaded here and saved in FormClosing, so changes made while the form is
        ' open, such as the description size, are kept in step.
        LoadSettings()

        '*****************************************************************************
        '* Create icons on the toolbar
        '*
        SetupToolbar()

        '*****************************************************************************
        '* Add icons to the menu
        '*
        SetupMenuIcons()

        '*****************************************************************************
        '* Set up status strips
        '*
        setUpStatusStrips()

        '*****************************************************************************
        '* Set up the temporary file save location
        '*
        grdMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        ' Both grids use the same temp folder under the user data path for their file output.
        grdItems.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"

        '*****************************************************************************
        '* Set up the Grid
        '*
        FormatMainGrid()
        ' Drop-downs and default values are loaded before the requisition, so LoadRequisition runs
        ' last among the loaders.
        LoadDropDowns()
        LoadDefaultValues()

        '*****************************************************************************
        '* Load The Requisition
        '*
        LoadRequisition()

        '*****************************************************************************
        '* Reset the dirty flag because the Load process dirties it
        '*
        _IsDirty = False

        ' Refreshes control states after loading, since the call made from the constructor ran
        ' before the requisition was stored.
        EnableDisableFields()

    End Sub

    Private Sub frmChangeMergeItem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub
    ''' <summary>
    ''' The three size menus differ only in the code stored, "1", "2" or "3", before
    ''' ResizeDescriptionField is called.
    ''' </summary>
    Private Sub mnuSmall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSmall.Click
        '********************************************************************************
        '* Store Condensed Item Description Size
        '********************************************************************************
        frmChangeMergeItemDesc = "1"
        ResizeDescriptionField()

    End Sub

    Private Sub mnuMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMedium.Click
        '********************************************************************************
        '* Store Normal Item Description Size
        '********************************************************************************
        frmChangeMergeItemDesc = "2"
        ResizeDescriptionField()
    End Sub

    Private Sub mnuLarge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLarge.Click
        '********************************************************************************
        '* Store Enlarged Item Description Size
        '********************************************************************************
        frmChangeMergeItemDesc = "3"
        ResizeDescriptionField()

    End Sub

    Private Sub txtUnit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnit.TextChanged
        ' Programmatic changes also land here, which is why Form1_Load clears _IsDirty after
        ' loading.
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtUnitCost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnitCost.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub cboTax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTax.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtStockNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStockNum.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub cboFA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFA.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtDiscountPercent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscountPercent.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtDiscountAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscountAmount.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtQuantity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQuantity.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Toggles DiscountMode and moves focus to the discount flag when on or to the print combo when
    ''' off; focus errors are swallowed so a failed focus does not abort the toggle.
    ''' </summary>
    Private Sub mnuEditDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DiscountMode Then
            DiscountMode = False
        Else
            DiscountMode = True
        End If
        EnableDisableFields()
        Try
            If DiscountMode Then
                cboDiscountFlag.Focus()
            Else
                cboPrint.Focus()
            End If

        Catch ex As Exception
            ' Ignore Problems With Control Focuses

        End Try
    End Sub

    ''' <summary>
    ''' SelectedValue can be Nothing while the list is bound or empty; the Try leaves strDiscount
    ''' empty in that case, so none of the branches below run.
    ''' </summary>
    Private Sub cboDiscountFlag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDiscountFlag.SelectedIndexChanged
        _IsDirty = True
        Dim strDiscount As String = ""

        Try
            strDiscount = cboDiscountFlag.SelectedValue.ToString.Trim
        Catch ex As Exception

        End Try

        ' "N", "P" and "D" zero both discount fields, while "G" copies the requisition's discount
        ' into the percent field and leaves the amount as it is.
        If strDiscount = "N" Then
            txtDiscountAmount.ClipText = "0.00"
            txtDiscountPercent.ClipText = "0.00"
            ComputeTotalCost()
        End If
        If strDiscount = "G" Then
            txtDiscountPercent.ClipText = CurrentReq.Discount
            ComputeTotalCost()
        End If
        If strDiscount = "P" Then
            txtDiscountAmount.ClipText = "0.00"
            txtDiscountPercent.ClipText = "0.00"
            ComputeTotalCost()
        End If
        If strDiscount = "D" Then
            txtDiscountAmount.ClipText = "0.00"
            txtDiscountPercent.ClipText = "0.00"
            ComputeTotalCost()
        End If
        ' ComputeTotalCost also runs from SelectedValueChanged, so a flag change can compute the
        ' total more than once.
        EnableDisableFields()
    End Sub

    Private Sub cboDiscountFlag_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDiscountFlag.SelectedValueChanged
        ComputeTotalCost()
    End Sub

    Private Sub txtDiscountAmount_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscountAmount.Validated
        ComputeTotalCost()
    End Sub

    Private Sub txtDiscountPercent_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscountPercent.Validated
        ComputeTotalCost()
    End Sub

    Private Sub txtQuantity_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQuantity.Validated
        ComputeTotalCost()
    End Sub

    Private Sub txtUnitCost_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnitCost.Validated
        ComputeTotalCost()
    End Sub

    ''' <summary>
    ''' Non-blank stock numbers are left-padded with zeros to six characters, e.g. "42" becomes
    ''' "000042"; values of six or more characters are unchanged.
    ''' </summary>
    Private Sub txtStockNum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtStockNum.Validating
        If txtStockNum.Text.Trim <> "" Then
            txtStockNum.Text = txtStockNum.Text.PadLeft(6, CChar("0"))
        End If
    End Sub

    Private Sub cboPrint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrint.SelectedIndexChanged
        _IsDirty = True
        Dim strPrint As String = ""

        Try
            strPrint = cboPrint.SelectedValue.ToString
        Catch ex As Exception

        End Try
        ' Print codes "D" and "N" clear the item fields through ClearFieldsForDisplayLine.
        If strPrint = "D" Or strPrint = "N" Then
            ClearFieldsForDisplayLine()
        End If

        ' Print code "S" fills a standard shipping line: quantity 1, fixed description, no stock
        ' number and tax, FA and discount flags "N". Setting the discount flag to "N" runs its own
        ' handler, which zeroes the discounts and recomputes the total.
        If strPrint = "S" Then
            txtQuantity.ClipText = "1"
            txtUnit.Text = ""
            txtDesc.Text = "Shipping/Handling"
            txtStockNum.Text = ""
            cboTax.SelectedValue = "N"
            cboFA.SelectedValue = "N"
            cboDiscountFlag.SelectedValue = "N"
            txtDiscountAmount.ClipText = "0.0"
            txtDiscountPercent.ClipText = "0.0"
        End If
        EnableDisableFields()

    End Sub
#End Region

#Region "Button Events"
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click, tsbExit.Click
        '****************************************************************************
        '* Closes This Form
        '****************************************************************************
        Close()
    End Sub

    ''' <summary>
    ''' Errors from showing the selection dialog are swallowed, and the dialog is disposed either
    ''' way.
    ''' </summary>
    Private Sub mnuGridOutput_Click(sender As Object, e As EventArgs) Handles mnuGridOutput.Click, tsbGridOutput.Click

        '****************************************************************************
        '* Intent: Present The User With A Prompt For Grid Output Selection
        '* Approach: Display The Grid Output Form Then Process The Data Selected
        '****************************************************************************
        '**********************************************************************
        '* Collect the user's wish for which grid to print
        '*
        _frmSelectGrid = New frmSelectGrid
        Try
            _frmSelectGrid.ShowDialog(Me)
        Catch ex As Exception

        End Try
        _frmSelectGrid.Dispose()

        ' Reads strGridOutput after the dialog closes; only "Accounts" and "Items" produce output,
        ' and any other value does nothing.
        If strGridOutput = "Accounts" Then
            grdMain.OutputGrid()
        End If
        If strGridOutput = "Items" Then
            grdItems.OutputGrid()
        End If
    End Sub

    Private Sub tsbPrintScreen_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click, tsbPrintScreen.Click
        '****************************************************************************
        '* Intent: Print Requisition Entry Screen
        '* Approach: Call the Form Printer
        '****************************************************************************
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

#End Region
End Class
