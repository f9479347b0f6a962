' Shows a change order's items in a grid and lets the user mark them for deletion before saving.
' The constructor sets the quantity and unit-cost limits by server data type and security
' settings, rearranges the controls for MPE servers, and measures the description font to detect
' 125% display scaling. Load builds the toolbars, grids, drop-downs and defaults, chooses the
' current item, and then fills DeleteFlags with one entry per item in CurrentCO's order before
' calling LoadRequisition. The menu and toolbar handlers change DeleteFlags and grid column 1
' together and keep _IsDirty current. FormClosing reads _IsDirty to decide whether to offer a
' save.
Imports System.Drawing.Printing
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangeDelete
    Inherits System.Windows.Forms.Form

    '*****************************************************************************************************************************
    '* ----------------------------------------------------------------------------------------------------------------------- *
    '* Module level variables                                                                                                  *
    '* ----------------------------------------------------------------------------------------------------------------------- *
    '*****************************************************************************************************************************
    ' Private variables
    Private _dsDropDownLists As New DataSet("DropDownList")
    ''' <summary>
    ''' Field initializers run in declaration order, so _dsDropDownLists already exists when each of
    ''' these tables is added to it.
    ''' </summary>
    Private _dtPrint As DataTable = _dsDropDownLists.Tables.Add("Print")
    Private _dtDiscount As DataTable = _dsDropDownLists.Tables.Add("Discount")
    Private _dtSplit As DataTable = _dsDropDownLists.Tables.Add("Split")
    Private _dtTax As DataTable = _dsDropDownLists.Tables.Add("Tax")
    Private _dtFA As DataTable = _dsDropDownLists.Tables.Add("FA")

    ''' <summary>
    ''' The constructor replaces this initial instance with the change order passed in by the
    ''' caller.
    ''' </summary>
    Private CurrentCO As New ChangeOrder
    ''' <summary>
    ''' Index of the item being worked on. mnuDeleteItem uses it as the DeleteFlags index, and
    ''' FormClosing passes it to ItemINV and DeleteItem.
    ''' </summary>
    Private _ItemPointer As Integer = 0
    Private _booOverrideMode As Boolean = False
    ''' <summary>
    ''' Set by the delete-marking handlers and cleared by Clear All and at the end of Load.
    ''' FormClosing checks it to decide whether to prompt.
    ''' </summary>
    Private _IsDirty As Boolean = False
    Private _InitialLoad As Boolean = False
    Private _BlankLines As Integer = 60
    Private _AcctCol As TELTANORAccountClassColumn = New TELTANORAccountClassColumn
    Private _ItemAmountCol As TELTANORMoneyTextBoxColumn = New TELTANORMoneyTextBoxColumn
    Private _ItemPercentCol As TELTANORMoneyTextBoxColumn = New TELTANORMoneyTextBoxColumn
    Private _AmountCol As TELTANORMoneyTextBoxColumn = New TELTANORMoneyTextBoxColumn
    Private _PercentCol As TELTANORMoneyTextBoxColumn = New TELTANORMoneyTextBoxColumn
    Private internalAcctControl As TELTANORAccountClassEditingControl = New TELTANORAccountClassEditingControl

    Private _booDiscountMode As Boolean = False
    Private booSaveAndReturn As Boolean = False
    Private _ViewSizeIs125 As Boolean = False

    '*****************************************************************************************************************************
    ' Public Properties
    Public Property DiscountMode() As Boolean
        Get
            Return _booDiscountMode
        End Get
        Set(ByVal value As Boolean)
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

    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal Value As TELTANOREnumerations.DATA_FORM_MODE)
            _Mode = Value
            ' Every assignment refreshes which fields are enabled. This includes the one in the
            ' constructor, which runs before CurrentCO is set to the caller's order.
            EnableDisableFields()
        End Set
    End Property

    '*****************************************************************************************************************************
    ' General Events
    Public Sub New(ByVal formMode As TELTANOREnumerations.DATA_FORM_MODE, ByRef req As ChangeOrder)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Clear both date fields
        ClearDates(Me)

        Me.Mode = formMode

        Me.CurrentCO = req
        Me.ItemPointer = 0

        ' On MPE servers quantity is a whole number of up to 6 unformatted characters and unit
        ' cost is limited to ±99,999,999.9999. Other servers allow one more integer digit in unit
        ' cost.
        If EntryPoint._MySocketProxy.ServerDataType.Trim() = "MPE" Then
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
                ' When the user may enter fractional quantities, two decimals and 8 characters are
                ' allowed. Otherwise the quantity is set up the same way as on MPE.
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
        ' Relocate Screen Elements if MPE
        If EntryPoint._MySocketProxy.ServerDataType.Trim() = "MPE" Then
            ' MPE layout moves the description up and widens it into the space freed by hiding
            ' every discount control.
            lblLinesRemaining.Location = New Point(498, 90)
            lblDescription.Location = New Point(317, 90)
            txtDesc.Location = New Point(317, 107)
            txtDesc.Size = New Size(277, 167)

            cboDiscountFlag.Visible = False
            lblDiscountFlag.Visible = False
            lblDiscount.Visible = False
            lblPercent.Visible = False
            txtDiscountPercent.Visible = False
            lblDiscountAmount.Visible = False
            txtDiscountAmount.Visible = False
        End If

        Dim strFieldSize As SizeF

        ' Determine if the screen font is at 125%
        _ViewSizeIs125 = False
        ' Scaling test: a 36-character (MPE) or 60-character string is measured in Courier New
        ' 8.25pt and divided by a reference width. The result is rounded to 2 decimals, and only a
        ' ratio of exactly 1.25 sets the flag. For example, 310.57 / 248.4596 ≈ 1.24998 rounds to
        ' 1.25, which gives true.
        If EntryPoint._MySocketProxy.ServerDataType.Trim() = "MPE" Then
            txtDesc.Font = New Font("Courier New", CSng(8.25), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            Using g As Graphics = txtDesc.CreateGraphics()
                strFieldSize = g.MeasureString("123456789012345678901234567890123456", txtDesc.Font)
            End Using
            If Math.Round(strFieldSize.Width / 248.4596, 2, MidpointRounding.AwayFromZero) = 1.25 Then
                _ViewSizeIs125 = True
            End If
        Else
            txtDesc.Font = New Font("Courier New", CSng(8.25), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            Using g As Graphics = txtDesc.CreateGraphics()
                strFieldSize = g.MeasureString("123456789012345678901234567890123456789012345678901234567890", txtDesc.Font)
            End Using
            If Math.Round(strFieldSize.Width / 411.654877, 2, MidpointRounding.AwayFromZero) = 1.25 Then
                _ViewSizeIs125 = True
            End If
        End If

        'Uppercase Control for Unit and Item Description
        If UserSecurityManager.USERSEC_PXRQTXT.ItemUnit Then
            txtUnit.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.ItemDesc Then
            txtDesc.EnforceUpperCase = True
        End If
    End Sub
    ''' <summary>
    ''' Any keypress on the form clears the status message.
    ''' </summary>
    Private Sub frmChangeDelete_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Me.DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Although named MouseClick, this handles MouseMove, so moving the mouse over the form surface
    ''' clears the status.
    ''' </summary>
    Private Sub frmChangeDelete_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Me.DisplayStatus("")
    End Sub


    ''' <summary>
    ''' The setup order matters. Defaults are loaded, creating the order when it is new, before
    ''' CurrentCO is queried for items, and DeleteFlags is built before LoadRequisition runs.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer, iELArrayIdx As Integer

        TELTANORGlobal.CloseProgress()

        Me.LoadSettings()

        'Setting Up the Button Bar on Toolstrip in Form
        Me.SetupToolbar()

        'Setting Up Menustrip Icon
        Me.SetupMenuIcons()

        ' Setting up the status strip
        Me.setUpStatusStrips()

        ' Set the file save location
        grdMain.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        grdItems.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"

        ' Set up grid for formatting
        FormatMainGrid()

        'Load Drop Downs
        LoadDropDowns()

        ' Load the default values (create Order if new)
        LoadDefaultValues()

        Me.ItemPointer = CurrentCO.FirstValidItem()

        ' In add mode, an order that already has items gets a blank item appended, and the pointer
        ' moves to that new last item. An order with zero items gets nothing appended here.
        If CurrentCO.ItemCount <> 0 Then
            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.W_ADD_DATA_FORM_MODE Then
                CurrentCO.AddNewItem(False)
                Me.ItemPointer = CurrentCO.ItemCount - 1
                booUpdateOnReturn = True
            End If
        End If

        ' Sized after any appended item, so the new item also gets a flag. With zero items the
        ' ReDim bound is -1, which yields an empty array and skips the loop. iELArrayIdx always
        ' equals i, so flag n belongs to item n.
        ReDim DeleteFlags(CurrentCO.ItemCount - 1)
        iELArrayIdx = -1
        For i = 0 To CurrentCO.ItemCount - 1
            iELArrayIdx += 1
            DeleteFlags(iELArrayIdx).LineNum = CurrentCO.ItemNumber(i)
            DeleteFlags(iELArrayIdx).Delete = False
        Next

        LoadRequisition()

        ' Set the data dirty to false so we know if we changed it or not
        _IsDirty = False
        ' Cleared after loading so that filling the controls during Load is not treated as a user
        ' change.
        EnableDisableFields()

    End Sub

    Private Sub frmChangeDelete_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim dlgResults As DialogResult = Nothing

        ' Yes saves and keeps the form open if SaveData returns False. No discards the changes and
        ' removes the current item if ItemINV reports it. Cancel keeps the form open.
        If _IsDirty Then
            dlgResults = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If dlgResults.Equals(Windows.Forms.DialogResult.Cancel) Then
                ' Cancel out of the close
                e.Cancel = True
            ElseIf dlgResults.Equals(Windows.Forms.DialogResult.Yes) Then
                ' Save the data
                If SaveData() = False Then
                    e.Cancel = True
                End If
            Else
                If CurrentCO.ItemINV(Me.ItemPointer) Then
                    CurrentCO.DeleteItem(Me.ItemPointer)
                End If
            End If
        End If
        ' Runs on every close attempt, including ones cancelled above.
        SaveSettings()

    End Sub
    '*****************************************************************************************************************************
    ' Menu Item Events
    Private Sub mnuClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearAll.Click, tsbClearAll.Click
        Dim intArrayIdx As Integer, iCount As Integer

        ' Clear the flags and the grid
        For intArrayIdx = 0 To CurrentCO.ItemCount - 1
            DeleteFlags(intArrayIdx).Delete = False
        Next
        For iCount = 0 To CurrentCO.ItemDisplayedCount - 1
            grdItems.SetCellValue(1, iCount, "")
        Next
        _IsDirty = False

        ' Disable all the fields
        EnableDisableFields()

    End Sub

    Private Sub mnuDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteAll.Click, tsbDeleteAll.Click
        Dim i As Integer
        ' Change all the values in flag
        For i = 0 To CurrentCO.ItemCount - 1
            ' Items whose status is "D" are left unflagged. Every other item is marked for
            ' deletion.
            If CurrentCO.ItemStatus(i) <> "D" Then
                DeleteFlags(i).Delete = True
            End If
        Next

        ' Change all the items in the grid
        For i = 0 To CurrentCO.ItemDisplayedCount - 1
            grdItems.SetCellValue(1, i, "Y")
        Next

        ' Set dirty and enabled flags
        _IsDirty = True
        EnableDisableFields()

    End Sub

    Private Sub mnuDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteItem.Click, tsbDeleteItem.Click
        Dim intGridField As Integer

        ' Mark the item for deletion
        Try
            ' Any exception in these steps is swallowed without a message. Whatever was already
            ' set stays set.
            DeleteFlags(Me.ItemPointer).Delete = True
            ' The current item's grid row is looked up rather than assumed, because the grid shows
            ' ItemDisplayedCount rows, which is counted separately from ItemCount.
            intGridField = FindRowForItemInGrid(Me.ItemPointer)
            grdItems.SetCellValue(1, intGridField, "Y")

            ' Set dirty and enable and disable the fields.
            _IsDirty = True
            EnableDisableFields()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub mnuSmall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSmall.Click
        ' The size choice is stored as "1", "2" or "3" in frmChangeDeleteDesc, and
        ' ResizeDescriptionField applies it.
        frmChangeDeleteDesc = "1"
        ResizeDescriptionField()
    End Sub
    Private Sub mnuMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMedium.Click
        frmChangeDeleteDesc = "2"
        ResizeDescriptionField()
    End Sub
    Private Sub mnuLarge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLarge.Click
        frmChangeDeleteDesc = "3"
        ResizeDescriptionField()
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click, tsbSave.Click

        ' The wait cursor doubles as a busy flag, so a second click during a save is ignored. Save
        ' errors are swallowed, SaveData's result is not checked here, and Finally always restores
        ' the cursor.
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub

        Try
            Me.Cursor = Cursors.WaitCursor
            SaveData()
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click, tsbExit.Click
        Me.Close()
    End Sub



    Private Sub mnuGridOutput_Click(sender As System.Object, e As System.EventArgs) Handles mnuGridOutput.Click, tsbGridOutput.Click
        ' The dialog sets strGridOutput. "Accounts" outputs grdMain and "Items" outputs grdItems.
        ' Any other value outputs nothing.
        _frmSelectGrid = New frmSelectGrid
        Try
            _frmSelectGrid.ShowDialog(Me)
        Catch ex As Exception
        Finally
            ' The dialog is disposed even if showing it throws. strGridOutput is still checked
            ' afterwards.
            _frmSelectGrid.Dispose()
        End Try

        If strGridOutput = "Accounts" Then
            grdMain.OutputGrid()
        End If

        If strGridOutput = "Items" Then
            grdItems.OutputGrid()
        End If

    End Sub
    Private Sub tsbPrintScreen_Click(sender As System.Object, e As System.EventArgs) Handles tsbPrintScreen.Click, mnuPrint.Click
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    '*****************************************************************************************************************************
End Class
