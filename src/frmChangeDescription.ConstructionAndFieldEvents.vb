' Drives the edit screen for one item of a change order (CurrentCO, the item at ItemPointer). The
' constructor sizes, limits and lays out the quantity, unit cost and description boxes by server
' data type ("MPE" or not) and by user security settings. The Load handler then runs setup, picks
' or adds the item and calls LoadRequisition. Every field change sets _IsDirty and re-runs
' EnableDisableFields, and FormClosing uses _IsDirty to decide whether to save, discard or cancel.
' Discount flag and discount field changes reset discount values and recompute the total through
' ComputeTotalCost.
Option Strict Off
Option Explicit On
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetDatabases.TELTANORDatabases
Imports TELTANORSystem.GUI.Controls
Partial Public Class frmChangeDescription
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Field initializers run in declaration order, so the DataSet exists before the five named
    ''' tables below are added to it; each Tables.Add(name) creates and returns a new empty table
    ''' held in the DataSet.
    ''' </summary>
    Private _dsDropDownLists As New DataSet("DropDownList")
    Private _dtPrint As DataTable = _dsDropDownLists.Tables.Add("Print")
    Private _dtDiscount As DataTable = _dsDropDownLists.Tables.Add("Discount")
    Private _dtSplit As DataTable = _dsDropDownLists.Tables.Add("Split")
    Private _dtTax As DataTable = _dsDropDownLists.Tables.Add("Tax")
    Private _dtFA As DataTable = _dsDropDownLists.Tables.Add("FA")

    ''' <summary>
    ''' Replaced by the constructor's req argument, so this fresh ChangeOrder is only current
    ''' between construction and that assignment.
    ''' </summary>
    Private CurrentCO As New ChangeOrder
    ''' <summary>
    ''' Index of the edited item inside CurrentCO; Load moves it to CurrentCO.FirstValidItem, or to
    ''' the last index in add mode.
    ''' </summary>
    Private _ItemPointer As Integer = 0
    ''' <summary>
    ''' Unlike Mode, setting this does not refresh the fields, so callers such as
    ''' mnuEditDiscount_Click call EnableDisableFields themselves.
    ''' </summary>
    Public Property DiscountMode() As Boolean
        Get
            Return _booDiscountMode
        End Get
        Set(value As Boolean)
            _booDiscountMode = value
        End Set
    End Property

    Public Property ItemPointer() As Integer
        Get
            Return _ItemPointer
        End Get
        Set(ByVal Value As Integer)
            _ItemPointer = Value
        End Set
    End Property

    ''' <summary>
    ''' Every assignment re-runs EnableDisableFields, so field states follow the mode at once.
    ''' </summary>
    Public Property Mode() As DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal Value As DATA_FORM_MODE)
            _Mode = Value
            EnableDisableFields()
        End Set
    End Property

    ''' <summary>
    ''' Only the reference in req is stored and the caller's variable is never reassigned, so edits
    ''' made through CurrentCO act on the caller's ChangeOrder.
    ''' </summary>
    Public Sub New(ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, ByRef req As ChangeOrder)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ClearDates(Me)
        ' Mode is set before CurrentCO is assigned, so the EnableDisableFields call from the Mode
        ' setter runs while CurrentCO is still the instance made by its field initializer.
        Me.Mode = mode
        CurrentCO = req
        Me.ItemPointer = 0
        'set textbox lengths and types
        If _MySocketProxy.ServerDataType.Trim = "MPE" Then
            With Me.txtQuantity
                .AllowNegativeNumbers = 0
                .DisplayCommas = 0
                .DisplayDollarSign = 0
                .DisplayZeroWhenEmpty = 0
                .MoneyPrecision = 0
                .UnformattedLength = 6
            End With
            With Me.txtUnitCost
                .MaxAmount = 99999999.9999
                .MinAmount = -99999999.9999
            End With
        Else
            With Me.txtQuantity
                If UserSecurityManager.USERSEC_POXQTY.UseFractionalQty = True Then
                    .AllowNegativeNumbers = 0
                    .DisplayCommas = 0
                    .DisplayDollarSign = 0
                    .DisplayZeroWhenEmpty = 0
                    .MoneyPrecision = 2
                    .UnformattedLength = 8
                Else
                    .AllowNegativeNumbers = 0
                    .DisplayCommas = 0
                    .DisplayDollarSign = 0
                    .DisplayZeroWhenEmpty = 0
                    .MoneyPrecision = 0
                    .UnformattedLength = 6
                End If

            End With
            With Me.txtUnitCost
                .MaxAmount = 999999999.9999
                .MinAmount = -999999999.9999
            End With
        End If
        ' resize controls on form and label positions to match text box sizes.
        If _MySocketProxy.ServerDataType.Trim = "MPE" Then
            Me.lblLinesRemaining.Location = New System.Drawing.Point(498, 90)
            Me.lblDescription.Location = New System.Drawing.Point(317, 90)
            Me.txtDesc.Location = New System.Drawing.Point(317, 107)

            Me.txtDesc.Size = New System.Drawing.Size(277, 167)

            Me.cboDiscountFlag.Visible = 0
            Me.lblDiscountFlag.Visible = 0
            Me.lblDiscount.Visible = 0
            Me.lblPercent.Visible = 0
            Me.txtDiscountPercent.Visible = 0
            Me.lblDiscountAmount.Visible = 0
            Me.txtDiscountAmount.Visible = 0
        End If
        ' Resets the flag, then measures a reference string (36 digits on MPE, 60 otherwise) in
        ' Courier New 8.25pt and divides its width by a fixed divisor. The flag is set only when
        ' that ratio, rounded to two places away from zero, equals 1.25, so ratios from 1.245 up
        ' to just under 1.255 qualify. For example, 310.57 / 248.4596 gives 1.25.
        _ViewSizeIs125 = False
        ' test the size of the description text box and change if 1.25 is true.
        'Don't let it get too long or it won't print correctly
        If _MySocketProxy.ServerDataType.Trim = "MPE" Then
            Me.txtDesc.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Dim cs As System.Drawing.SizeF
            ' Using disposes the Graphics object once the measurement is taken.
            Using g As System.Drawing.Graphics = Me.txtDesc.CreateGraphics
                cs = g.MeasureString("123456789012345678901234567890123456", Me.txtDesc.Font)
            End Using
            If System.Math.Round(cs.Width / 248.4596, 2, MidpointRounding.AwayFromZero) = 1.25 Then
                _ViewSizeIs125 = True
            End If
        Else
            Me.txtDesc.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Dim cs As System.Drawing.SizeF
            Using g As System.Drawing.Graphics = Me.txtDesc.CreateGraphics
                cs = g.MeasureString("123456789012345678901234567890123456789012345678901234567890", Me.txtDesc.Font)
            End Using
            If System.Math.Round(cs.Width / 411.654877, 2, MidpointRounding.AwayFromZero) = 1.25 Then
                _ViewSizeIs125 = True
            End If
        End If
        ' These only ever switch upper-case enforcement on; when a security flag is off, the
        ' designer's setting stays.
        If UserSecurityManager.USERSEC_PXRQTXT.ItemUnit Then
            Me.txtUnit.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.ItemDesc Then
            Me.txtDesc.EnforceUpperCase = True
        End If
    End Sub

    Private Sub frmChangeDescription_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Despite its name this handles MouseMove, so the status text clears on each mouse move over
    ''' the form, as on each key press above.
    ''' </summary>
    Private Sub frmChangeDescription_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        DisplayStatus("")
    End Sub

    Private _booOverrideMode As Boolean = False
    Private _IsDirty As Boolean = False

    Private _InitialLoad As Boolean = False

    Private _BlankLines As Integer = 60

    Private _AcctCol As New TELTANORAccountClassColumn
    Private _ItemAmountCol As New TELTANORMoneyTextBoxColumn
    Private _ItemPercentCol As New TELTANORMoneyTextBoxColumn
    Private _AmountCol As New TELTANORMoneyTextBoxColumn
    Private _PercentCol As New TELTANORMoneyTextBoxColumn
    Private internalAcctControl As New TELTANORAccountClassEditingControl

    ''' <summary>
    ''' Order matters here: drop-downs are loaded before default values, and the item pointer is
    ''' fixed before LoadRequisition runs.
    ''' </summary>
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        CloseProgress()
        LoadSettings()
        SetupToolbar()
        SetupMenuIcons()
        Me.setUpStatusStrips()
        Me.grdMain.FileSaveLocation = TELTANORPathDataQCCUser + "\temp\"
        Me.grdItems.FileSaveLocation = TELTANORPathDataQCCUser + "\temp\"

        FormatMainGrid()

        LoadDropDowns()
        LoadDefaultValues()
        Me.ItemPointer = CurrentCO.FirstValidItem
        ' In add mode a blank item is appended and the pointer moves to it. For example, 3 items
        ' grow to 4 and the pointer becomes 3.
        If Mode = DATA_FORM_MODE.ADD_MODE Then
            CurrentCO.AddNewItem(False)
            Me.ItemPointer = CurrentCO.ItemCount - 1
            booUpdateOnReturn = True
        End If
        LoadRequisition()
        ' Cleared after loading because any change events raised by the steps above would have set
        ' it, and FormClosing would then prompt with no user edit.
        _IsDirty = False
        EnableDisableFields()

    End Sub

    Private Sub frmChangeDescription_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'just need to save prefrences in this form
        If _IsDirty Then
            Dim ret As DialogResult = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel)
            If ret = DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf ret = DialogResult.Yes Then
                If SaveData() = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            ElseIf ret = DialogResult.No Then
                ' With No, the item at ItemPointer is deleted when CurrentCO(ItemPointer) reports True for
                ' it.
                If CurrentCO(Me.ItemPointer) = True Then
                    CurrentCO.DeleteItem(Me.ItemPointer)
                End If
            End If
        End If
        SaveSettings()
    End Sub

    Private Sub mnuSmall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSmall.Click
        ' Each size item stores its code, "1", "2" or "3", before calling ResizeDescriptionField.
        frmChangeDescriptionDesc = "1"
        ResizeDescriptionField()
    End Sub

    Private Sub mnuMedium_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMedium.Click
        frmChangeDescriptionDesc = "2"
        ResizeDescriptionField()
    End Sub

    Private Sub mnuLarge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLarge.Click
        frmChangeDescriptionDesc = "3"
        ResizeDescriptionField()
    End Sub

    ''' <summary>
    ''' This handler and the ones below follow the same pattern: any edit marks the item dirty and
    ''' re-runs EnableDisableFields, so field states can follow the current values.
    ''' </summary>
    Private Sub txtUnit_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUnit.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtUnitCost_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUnitCost.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub cboTax_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboTax.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtStockNum_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStockNum.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub cboFA_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFA.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtDiscountPercent_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDiscountPercent.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtDiscountAmount_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDiscountAmount.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub txtQuantity_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtQuantity.TextChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Flips discount mode, refreshes the fields, then moves focus to the discount flag or to the
    ''' print box. Any exception from Focus is discarded.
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
                Me.cboDiscountFlag.Focus()
            Else
                Me.cboPrint.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuProcessDesc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProcessDesc.Click
        ProcessMessage()
        ProcessMessage()
    End Sub

    Private _booDiscountMode As Boolean = False

    Private booSaveAndReturn As Boolean = False

    Private _ViewSizeIs125 As Boolean = False

    ''' <summary>
    ''' If SelectedValue is Nothing, ToString throws, the exception is discarded and strFlag stays
    ''' "", so no branch runs. The item is still marked dirty and the fields are refreshed.
    ''' </summary>
    Private Sub cboDiscountFlag_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDiscountFlag.SelectedIndexChanged
        _IsDirty = True
        Dim strFlag As String = ""
        Try
            strFlag = Me.cboDiscountFlag.SelectedValue.ToString.Trim
        Catch ex As Exception
        End Try
        ' "N", "P" and "D" all zero both the discount amount and percent before recomputing the
        ' total.
        If strFlag = "N" Then
            Me.txtDiscountAmount.ClipText = "0.00"
            Me.txtDiscountPercent.ClipText = "0.00"
            ComputeTotalCost()
        End If
        ' "G" copies CurrentCO.Discount into the percent box and leaves the amount as it is.
        If strFlag = "G" Then
            Me.txtDiscountPercent.ClipText = CurrentCO.Discount
            ComputeTotalCost()
        End If
        If strFlag = "P" Then
            Me.txtDiscountAmount.ClipText = "0.00"
            Me.txtDiscountPercent.ClipText = "0.00"
            ComputeTotalCost()
        End If
        If strFlag = "D" Then
            Me.txtDiscountAmount.ClipText = "0.00"
            Me.txtDiscountPercent.ClipText = "0.00"
            ComputeTotalCost()
        End If
        EnableDisableFields()
    End Sub
    ''' <summary>
    ''' The total is also recomputed here, so one flag change can recompute it more than once.
    ''' </summary>
    Private Sub cboDiscountFlag_SelectedValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDiscountFlag.SelectedValueChanged

        ComputeTotalCost()
    End Sub

    ''' <summary>
    ''' TextChanged only marks the item dirty, so the discount amount and percent reach the total
    ''' when the field is left and validated, not on each keystroke.
    ''' </summary>
    Private Sub txtDiscountAmount_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDiscountAmount.Validated
        ComputeTotalCost()
    End Sub

    Private Sub txtDiscountPercent_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDiscountPercent.Validated
        ComputeTotalCost()
    End Sub
End Class
