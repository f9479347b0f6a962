' Hosts a form for canceling a purchase order through a change order, plus the handlers for its
' fields. The constructor stores the passed change order and puts the form into view mode. Load
' refuses to open unless _USERSEC_POCO.CancelPOEnabled is set; otherwise it loads settings, the
' toolbar, status strips and dropdown lists, and Shown then sets labels and displays the data.
' Every field edit sets _IsDirty, which FormClosing uses to offer a save. The FOB and terms boxes
' swap slash codes for server option text, the site and shipping boxes are padded to four digits
' and checked, and small toolbar and menu items copy stored values back into combos.
Option Explicit On

Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports ZalvaLio.GlobalAcctRoutines

Imports System
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Object
Imports TELTANORSystem.ConstantsAndStructures
Imports System.Drawing.Printing
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.ComponentModel
Imports TELTANORSystem.Databases.QSSTEST
Imports System.Linq
Imports QSSNETXmtl
Imports TELTANORSystem.SharedDatabase
Imports System.Data
Partial Public Class frmChangeCancel
    Inherits System.Windows.Forms.Form

#Region "Class Level Variables and Structures"

#Region "Grid Column Objects Object"

    ''' <summary>
    ''' The grid column objects are ReadOnly, so each field always points to the same column
    ''' instance for the life of the form; only the columns' settings can change.
    ''' </summary>
    Friend ReadOnly _AcctCol As New TELTANORAccountClassColumn
    Friend ReadOnly _PercentCol As New TELTANORMoneyTextBoxColumn
    Friend ReadOnly _CheckCol As New DataGridViewCheckBoxColumn
    Friend ReadOnly _LookupCol As New DataGridViewButtonColumn



#End Region

#Region "Gross Dropdown Datasets and Structures"
    ''' <summary>
    ''' Field initializers run in declaration order, so the DataSet exists before each of the
    ''' following lines adds a named table to it. Tables.Add returns the new table, so each field
    ''' and the DataSet share the same table object.
    ''' </summary>
    Friend ReadOnly _dsDropDownLists As New DataSet("DropDownList")
    Friend ReadOnly _dtConfirmMsg As DataTable = _dsDropDownLists.Tables.Add("ConfirmMsg")
    Friend ReadOnly _dtReleased As DataTable = _dsDropDownLists.Tables.Add("Released")
    Friend ReadOnly _dtCancel As DataTable = _dsDropDownLists.Tables.Add("Cancel")
    Friend ReadOnly _dtShippingAddress As DataTable = _dsDropDownLists.Tables.Add("ShipAddress")
    Friend ReadOnly _dtCommodity As DataTable = _dsDropDownLists.Tables.Add("Commodity")
    Friend ReadOnly _dtRouting As DataTable = _dsDropDownLists.Tables.Add("Routing")

#End Region

#Region "MISC Private Variables"
    Friend _Vendor As New GLDSYS.VENDOR("Initialize")
    ''' <summary>
    ''' Holds the extra addresses for the current vendor, keyed by string, in the backing field
    ''' _currVendorAddtlAddresses.
    ''' </summary>
    Friend Property CurrVendorAddtlAddresses() As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get
        Set(ByVal value As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = value
        End Set
    End Property
    ''' <summary>
    ''' Returns False both when no dictionary has been assigned and when the dictionary is empty, so
    ''' callers need no separate null check.
    ''' </summary>
    Private Function VendorHasAddtlAddresses() As Boolean
        VendorHasAddtlAddresses = False
        If Not CurrVendorAddtlAddresses Is Nothing Then
            If CurrVendorAddtlAddresses.Count > 0 Then
                VendorHasAddtlAddresses = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Flags and cached values shared by the form's methods. Every field-change handler below sets
    ''' _IsDirty, and FormClosing reads it to decide whether to ask about saving.
    ''' </summary>
    Friend _booNoVendor As Boolean = False
    Friend _booAccountChange As Boolean = False
    Friend _booPercentChange As Boolean = False
    Friend _booLoadingNewReq As Boolean = False
    Friend _booOverrideMode As Boolean = False
    Friend _VendorFieldValue As String = ""
    Friend _IsDirty As Boolean = False
    Friend _booPONotesExist As Boolean = False
    Friend _booPMNotesExist As Boolean = False
    Friend _booRQNotesExist As Boolean = False
    Friend _booPOQuickViewHasData As Boolean = False
    Friend _RecordPointer As Integer = 0

    ''' <summary>
    ''' Setting the mode pushes it into CurrentCO, so CurrentCO must be assigned before the first
    ''' set. It also refreshes the status strips, re-evaluates which fields are enabled, and clears
    ''' the remembered quick-view PO and requisition numbers.
    ''' </summary>
    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Mode = _Mode
        End Get
        Set(ByVal Value As TELTANOREnumerations.DATA_FORM_MODE)
            _Mode = Value
            CurrentCO.Mode = _Mode
            setUpStatusStrips()
            EnableDisableFields()
            _LastPOQuickViewPONum = ""
            _LastPOQuickViewReqNum = ""
        End Set
    End Property
    ''' <summary>
    ''' The date picker style and date clearing run after InitializeComponent because they act on
    ''' controls that only exist once it has run.
    ''' </summary>
    Public Sub New(ByRef PassChangeOrder As ChangeOrder)
        MyBase.New()
        InitializeComponent()
        ChangeDatePickerStyle(Me, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.UltraMonthCalendarDropDown)
        ClearDates(Me)

        ' CurrentCO has to be assigned before Mode, because the Mode setter writes CurrentCO.Mode.
        CurrentCO = PassChangeOrder
        Mode = TELTANOREnumerations.DATA_FORM_MODE.ViewMode


        ' The security objects are initialized here, in the constructor, so they are ready before
        ' Load checks _USERSEC_POCO and before Shown reads _USERSEC_POXMISC labels.
        _USERSEC_POXMISC.Initialize()
        _USERSEC_GLNOTEPO.Initialize()
        _USERSEC_GLNOTERQ.Initialize()
        _USERSEC_GLNOTEPM.Initialize()
        _USERSEC_PXENCM.Initialize()
        _USERSEC_PXENCD.Initialize()
        _USERSEC_PXSITE.Initialize()
        _USERSEC_POCO.Initialize()

    End Sub
    ''' <summary>
    ''' Any key press or mouse movement over the form clears the status text.
    ''' </summary>
    Private Sub frmChangeCancel_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        DisplayStatus("")
    End Sub
    Private Sub frmChangeCancel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        DisplayStatus("")
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CloseProgress()

        ' The form closes itself before settings, toolbar or dropdowns are loaded when canceling
        ' is not allowed; Return stops the rest of Load from running.
        If Not _USERSEC_POCO.CancelPOEnabled Then
            MsgBox("Canceling the PO is not enabled in POCO security.", , "Purchase Order Change Orders")
            Me.Close()
            Return
        End If
        LoadSettings()
        SetupToolbar()
        SetupMenuIcons()
        setUpStatusStrips()
        GetEditPOType()
        LoadDropDowns()

    End Sub
    ''' <summary>
    ''' Shown fires after Load, so the dropdown lists are already filled when DisplayData runs.
    ''' </summary>
    Private Sub frmChangeCancel_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        lblMiscDate.Text = _USERSEC_POXMISC.MiscDateLabel & ":"
        lblMisc.Text = _USERSEC_POXMISC.MiscFieldLabel & ":"
        DisplayData()
    End Sub


    ''' <summary>
    ''' Yes saves with SaveData(False) and keeps the form open if CurrentCO reports the update
    ''' failed. No closes without saving, and Cancel keeps the form open. SaveSettings is reached
    ''' only when the close goes ahead.
    ''' </summary>
    Private Sub frmChangeCancel_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If _IsDirty Then
            Dim r As DialogResult = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If r = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True

                Exit Sub
            ElseIf r = Windows.Forms.DialogResult.Yes Then
                SaveData(False)
                If CurrentCO.UpdateSuccessful = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        SaveSettings()
    End Sub
#End Region
#End Region


#Region "Handles Statements"
    Private Sub txtProg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProg.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtRoom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoom.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtMisc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMisc.TextChanged
        _IsDirty = True
    End Sub

    ''' <summary>
    ''' Typing "/" followed by a nonblank character, for example "/A", builds the option name
    ''' "PXFOBA" and fetches that option for CurrentCO.District. A lone "/" does nothing, because
    ''' Mid past the end of the text returns an empty string.
    ''' </summary>
    Private Sub txtFOB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFOB.TextChanged
        _IsDirty = True
        Try
            If Mid(txtFOB.Text, 1, 1) = "/" AndAlso Mid(txtFOB.Text, 2, 1).Trim <> "" Then
                'try to substitute the text
                Me.Enabled = False
                Dim OptionName As String = "PXFOB" & Mid(txtFOB.Text, 2, 1)
                Dim TheOption As GlobalServerCalls.ProgramOptionRecord = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, _
                                    New GlobalServerCalls.GetProgOptionRecordParms(CurrentCO.District, OptionName))
                Me.Enabled = True
                If IsNothing(TheOption) Then
                    MsgBox("The substitute text specified does not exist.", , "Change PO Cancel")
                    Exit Sub
                Else
                    ' Assigning the text raises this handler again. That second run only starts
                    ' another lookup if the fetched value itself begins with "/" and a nonblank
                    ' character.
                    txtFOB.Text = TheOption.Value.Data
                End If
            End If
        Catch ex As Exception
            ' Any failure in the lookup is reported. The catch also turns the form back on, so it
            ' is not left disabled.
            Me.Enabled = True
            MsgBox("The substitute text could not be looked up: " & ex.Message, , "Change PO Cancel")
        End Try
    End Sub
    ''' <summary>
    ''' Works like the FOB handler but builds the option name with the "PXTRM" prefix. For example,
    ''' "/B" looks up "PXTRM" &amp; "B" for the change order's district.
    ''' </summary>
    Private Sub txtTerms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTerms.TextChanged
        _IsDirty = True
        Try
            If Mid(txtTerms.Text, 1, 1) = "/" AndAlso Mid(txtTerms.Text, 2, 1).Trim <> "" Then
                'try to substitute the text
                Me.Enabled = False
                Dim OptionName As String = "PXTRM" & Mid(txtTerms.Text, 2, 1)
                Dim TheOption As GlobalServerCalls.ProgramOptionRecord _
                    = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, _
                                    New GlobalServerCalls.GetProgOptionRecordParms(CurrentCO.District, OptionName))
                Me.Enabled = True

                If IsNothing(TheOption) Then
                    MsgBox("The substitute text specified does not exist.", , "Change PO Cancel")
                    Exit Sub
                Else
                    txtTerms.Text = TheOption.Value.Data
                End If
            End If
        Catch ex As Exception
            Me.Enabled = True
        End Try
    End Sub

    Private Sub txtPOType_TextChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPOType.TextChanged
        _IsDirty = True
    End Sub
    Private Sub txtTax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax.TextChanged
        _IsDirty = True
    End Sub
    Private Sub txtDiscount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscount.TextChanged
        _IsDirty = True
    End Sub
    Private Sub cboReleased_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReleased.SelectedIndexChanged
        _IsDirty = True
    End Sub


    ''' <summary>
    ''' When a site is required, the selected combo value is copied into txtSite. If nothing is
    ''' selected, SelectedValue is Nothing, and the resulting exception is caught so txtSite keeps
    ''' its text.
    ''' </summary>
    Private Sub cboSite_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSite.SelectedIndexChanged
        _IsDirty = True
        Try
            If _USERSEC_PXENCM.SiteRequired Then
                txtSite.Text = cboSite.SelectedValue.ToString
            End If
        Catch EX As Exception

        End Try
    End Sub
    Private Sub txtSite_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSite.TextChanged
        _IsDirty = True
    End Sub
    ''' <summary>
    ''' A nonblank site is left-padded with zeros to four characters, so "7" becomes "0007". A blank
    ''' site stays blank. The checks then run in order, and the first failure shows a message and
    ''' cancels validation, which keeps the focus in the box.
    ''' </summary>
    Private Sub txtSite_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSite.Validating
        If txtSite.Text.Trim <> "" Then
            txtSite.Text = txtSite.Text.PadLeft(4, "0"c)
        End If
        ' A logon site user may only enter their own site; this includes a blank entry, which
        ' fails unless UserSite is also blank.
        If _USERSEC_GUIPURCH.LogonSiteUser Then
            If TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite <> txtSite.Text Then
                MsgBox("Invalid site.", , "Change PO Cancel")
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' For a remote entry user with no site table filled, the site must equal the user's own
        ' site unless the remote site override is set.
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            If Not _USERSEC_PXSITE.SiteTableFilled Then
                If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                    If TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite <> txtSite.Text Then
                        MsgBox("Invalid site.", , "Change PO Cancel")
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' For a remote entry user with a filled site table, ValidSite decides, and again the
        ' remote site override lets an invalid site through.
        If _USERSEC_GUIPURCH.RemoteEntryUser AndAlso _USERSEC_PXSITE.SiteTableFilled Then
            If Not _USERSEC_PXSITE.ValidSite(txtSite.Text) Then
                If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                    MsgBox("This site is invalid for you.", , "Change PO Cancel")
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' When a site is required, a remote entry user's site must also be a key in _dtSite.
        ' Rows.Find matches on that table's primary key.
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            If _USERSEC_PXENCM.SiteRequired Then
                If _dtSite.Rows.Find(txtSite.Text) Is Nothing Then
                    MsgBox("A valid site must be entered.", , "Change PO Cancel")
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' After the checks pass, the combo is synced to the typed site. An exception here, such as
        ' one from a value the combo cannot take, is caught and ignored.
        If _USERSEC_PXENCM.SiteRequired Then
            Try
                cboSite.SelectedValue = txtSite.Text
            Catch ex As Exception

            End Try
        End If

    End Sub
    Private Sub cboBuyer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBuyer.SelectedIndexChanged
        _IsDirty = True
    End Sub
    Private Sub txtBuyer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuyer.TextChanged
        _IsDirty = True
    End Sub
    Private Sub cboCommodity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCommodity.SelectedIndexChanged
        _IsDirty = True
    End Sub
    Private Sub cboRouting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRouting.SelectedIndexChanged
        _IsDirty = True
    End Sub


    ''' <summary>
    ''' Each begin and end combo change re-runs EnableDisableFields, so the enabled state of other
    ''' fields follows the current selections.
    ''' </summary>
    Private Sub cboBeg1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg1.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboBeg2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg2.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboBeg3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg3.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboBeg4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg4.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboBeg5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg5.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboEnd1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd1.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    Private Sub cboEnd2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd2.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboEnd3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd3.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboEnd4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd4.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboEnd5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd5.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    ''' <summary>
    ''' A nonblank selection copies the location key into both txtShipNum and txtShipping, then
    ''' shows that location's ShipText from the shipping address table. A blank selection falls back
    ''' to DisplayFirstShipAddress. EnableDisableFields is outside the Try, so it runs even when the
    ''' lookup throws.
    ''' </summary>
    Private Sub cboShipLoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboShipLoc.SelectedIndexChanged
        _IsDirty = True
        Try
            If cboShipLoc.Text.Trim <> "" Then
                txtShipNum.Text = cboShipLoc.SelectedValue.ToString
                txtShipping.Text = cboShipLoc.SelectedValue.ToString
                Dim ShipAddRow As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)
                If Not ShipAddRow Is Nothing Then
                    txtBrowseShip.Text = ShipAddRow("ShipText").ToString
                End If
            Else
                DisplayFirstShipAddress()
            End If
        Catch ex As Exception

        End Try
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' Restores the combo and the shipping box to the number held in txtShipNum.
    ''' </summary>
    Private Sub tsReturnShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsReturnShip.Click
        Try
            cboShipLoc.SelectedValue = txtShipNum.Text
            txtShipping.Text = txtShipNum.Text
            cboShipLoc.Focus()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The entry is always padded, so "12" becomes "0012" and an empty box becomes "0000". That
    ''' padded value is then the key passed to Rows.Find on the shipping address table.
    ''' </summary>
    Private Sub txtShipping_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShipping.Validating
        txtShipping.Text = txtShipping.Text.PadLeft(4, "0"c)
        If _dtShippingAddress.Rows.Find(txtShipping.Text) Is Nothing Then
            MsgBox("A valid shipping location must be entered.", , "Change PO Cancel")
            ' Cancelling keeps the focus in the box until a location that exists in the table is
            ' entered.
            e.Cancel = True
            Exit Sub
        End If
        ' The combo and txtShipNum are only updated once the location is known to exist.
        Try
            cboShipLoc.SelectedValue = txtShipping.Text
            txtShipNum.Text = txtShipping.Text
        Catch ex As Exception

        End Try

    End Sub
    Private Sub cboPOType_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPOType.SelectedIndexChanged
        _IsDirty = True

    End Sub
    Private Sub cboConfirm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConfirm.SelectedIndexChanged
        _IsDirty = True

    End Sub

    ''' <summary>
    ''' Selects the address whose list entry starts with the two characters in txtAddNum. For
    ''' example, with txtAddNum "03" and entries "01 Main" and "03 Dock", index 1 is chosen.
    ''' </summary>
    Private Sub mnuReturnAddr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReturnAddr.Click
        Try
            Dim I As Integer
            Dim booPrs As Boolean
            For I = 0 To cboAddressNum.ListCount - 1
                ' Substring(0, 2) throws for an entry shorter than two characters; the catch then
                ' ends the whole action with no selection change.
                If cboAddressNum.List(I).ToString.Substring(0, 2) = txtAddNum.Text Then
                    booPrs = True
                    Exit For
                End If
            Next
            If booPrs Then
                cboAddressNum.SelectedIndex = I
            Else
                cboAddressNum.SelectedIndex = 0
            End If
            cboAddressNum.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same search as the menu item: pick the address entry starting with txtAddNum, otherwise the
    ''' first entry.
    ''' </summary>
    Private Sub tsReturnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsReturnAdd.Click
        Try
            Dim I As Integer
            Dim booPrs As Boolean
            For I = 0 To cboAddressNum.ListCount - 1
                If cboAddressNum.List(I).ToString.Substring(0, 2) = txtAddNum.Text Then
                    booPrs = True
                    Exit For
                End If
            Next
            If booPrs Then
                cboAddressNum.SelectedIndex = I
            Else
                cboAddressNum.SelectedIndex = 0
            End If
            cboAddressNum.Focus()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies the stored beginning ID back into the first begin combo as text; any exception is
    ''' ignored.
    ''' </summary>
    Private Sub tsBeg1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg1.Click
        Try
            cboBeg1.Text = txtBegID.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsBeg2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg2.Click
        Try
            cboBeg2.Text = txtBegID.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsBeg3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg3.Click
        Try
            cboBeg3.Text = txtBegID.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsBeg4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg4.Click
        Try
            cboBeg4.Text = txtBegID.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsBeg5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg5.Click
        Try
            cboBeg5.Text = txtBegID.Text
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Copies the stored ending ID back into the first end combo as text; the other tsEnd handlers
    ''' do the same for their own combos.
    ''' </summary>
    Private Sub tsEnd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd1.Click
        Try
            cboEnd1.Text = txtEndID.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsEnd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd2.Click
        Try
            cboEnd2.Text = txtEndID.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsEnd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd3.Click
        Try
            cboEnd3.Text = txtEndID.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsEnd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd4.Click
        Try
            cboEnd4.Text = txtEndID.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsEnd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd5.Click
        Try
            cboEnd5.Text = txtEndID.Text
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
