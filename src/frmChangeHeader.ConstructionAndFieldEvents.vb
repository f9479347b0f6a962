' A dialog for editing the header fields of a purchase order change order. The constructor takes
' the caller's change order and sets the mode, which refreshes status strips and field states, and
' only then initializes the security objects. Load closes the form at once if header changes are
' not allowed; otherwise it loads settings, toolbar, icons and drop-downs, and Shown fills the
' misc labels and displays the data. Nearly every field event sets _IsDirty, which FormClosing
' uses to offer a save. Site and shipping entries are padded to four digits and checked against
' lookup tables, and a slash shortcut in FOB or terms is swapped for server text.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal

Partial Public Class frmChangeHeader
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keyed by a two-character address number: cboAddressNum_SelectedIndexChanged looks up the
    ''' first two characters of the combo text here. The property can be Nothing as well as empty.
    ''' </summary>
    Friend Property CurrVendorAddtlAddresses As Generic.Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)

    ''' <summary>
    ''' True only when the dictionary exists and holds at least one entry; AndAlso skips the Count
    ''' check when it is Nothing, so no exception is thrown.
    ''' </summary>
    Private Function VendorHasAddtlAddresses() As Boolean
        If CurrVendorAddtlAddresses IsNot Nothing AndAlso CurrVendorAddtlAddresses.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Setting the mode refreshes the status strips and field states, and clears the remembered
    ''' quick view PO and requisition numbers. It is the form's own mode: the change order stays in
    ''' the mode frmChangeOrder keeps it in, as in the other change dialogs.
    ''' </summary>
    Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal Value As TELTANOREnumerations.DATA_FORM_MODE)
            ' The new value is stored before the refresh calls, so anything those calls read from
            ' Mode already sees it.
            _Mode = Value
            setUpStatusStrips()
            EnableDisableFields()
            _LastPOQuickViewPONum = ""
            _LastPOQuickViewReqNum = ""
        End Set
    End Property
#Region "DECLARATIONS"
#Region "PRIVATE CONSTANTS"

    ''' <summary>
    ''' WithEvents lets grid column events be handled with Handles clauses; each column object
    ''' exists from construction.
    ''' </summary>
    Private WithEvents _AcctCol As New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    Private WithEvents _PercentCol As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxColumn
    Private WithEvents _CheckCol As New DataGridViewCheckBoxColumn
    Private WithEvents _LookupCol As New DataGridViewButtonColumn

#End Region
#Region "DropDown Lookup Item DataTables"
    ''' <summary>
    ''' Each Tables.Add below both creates a table and registers it in this dataset. Field
    ''' initializers run in declaration order, so this dataset must stay declared above them.
    ''' </summary>
    Private _dsDropDownLists As DataSet = New DataSet("DropDownList")

    Private _dtConfirmMsg As DataTable = _dsDropDownLists.Tables.Add("ConfirmMsg")
    Private _dtReleased As DataTable = _dsDropDownLists.Tables.Add("Released")
    ''' <summary>
    ''' Searched with Rows.Find by the four-digit ship number in the ship location and shipping
    ''' handlers. Rows.Find needs a primary key on the table or it throws.
    ''' </summary>
    Private _dtShippingAddress As DataTable = _dsDropDownLists.Tables.Add("ShipAddress")
    Private _dtCommodity As DataTable = _dsDropDownLists.Tables.Add("Commodity")
    Private _dtRouting As DataTable = _dsDropDownLists.Tables.Add("Routing")
#End Region
#Region "PRIVATE GLOBAL VARIABLES"
    Private _Vendor As New TELTANORSystem.Databases.GLDSYS.VENDOR("Initialize")
    Private _booNoVendor As Boolean = False
    Private _booAccountChange As Boolean = False
    Private _booPercentChange As Boolean = False
    Private _booLoadingNewReq As Boolean = False
    Private _booOverrideMode As Boolean = False
    Private _VendorFieldValue As String = ""
    ''' <summary>
    ''' Set by text and selection handlers, which also fire when code assigns a value. FormClosing
    ''' reads it to decide whether to offer a save.
    ''' </summary>
    Private _IsDirty As Boolean = False
    Private _booPONotesExist As Boolean = False
    Private _booPMNotesExist As Boolean = False
    Private _booRQNotesExist As Boolean = False
    Private _booPOQuickViewHasData As Boolean = False
    Private _RecordPointer As Integer = 0
    ''' <summary>
    ''' The constructor replaces this with the caller's change order. District feeds the FOB and
    ''' terms lookups, and UpdateSuccessful decides whether a save on close lets the form close.
    ''' </summary>
    Private CurrentCO As New ChangeOrder
    Private internalAcctControl As New TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Private _booPOAutoNumbered As Boolean = False
    Private _booRQAutoNumbered As Boolean = False
    Private _booWarningGiven As Boolean = False
    Private _booNeedToCallAgain As Boolean = False
    Private _holdDefaultGroup As String = ""
    Private _booCellNeedsEdited As Boolean = False
    Private _booNeedToReloadRouting As Boolean = False
    ''' <summary>
    ''' Searched with Rows.Find on the site text by txtSite_Validating when a remote-entry user must
    ''' enter a site.
    ''' </summary>
    Private _dtSite As DataTable = New DataTable("SiteTypeDataSet")
    Private _dtSiteColumnAdded As Boolean = False
    Private _booREQBlockedBySite As Boolean = False
#End Region
#End Region
#Region "PRIVATE EVENTS"

    ''' <summary>
    ''' Any key press reaching the form clears the status message.
    ''' </summary>
    Private Sub frmChangeHeader_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Call DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Despite its name, this handles MouseMove, so pointer movement over the form's surface clears
    ''' the status message.
    ''' </summary>
    Private Sub frmChangeHeader_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Call DisplayStatus("")
    End Sub
#End Region
#Region "CONSTRUCTORS/DESTRUCTORS"
    Public Sub New(ByRef PassChangeOrder As ChangeOrder)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Call ChangeDatePickerStyle(Me, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.TELTANOR)
        Call ClearDates(Me)
        ' Add any initialization after the InitializeComponent() call.
        CurrentCO = PassChangeOrder
        ' The Mode setter runs setUpStatusStrips and EnableDisableFields here, before the security
        ' objects below are initialized.
        Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_RECORD
        ' Later code reads these objects: POCO in Load, POXMISC labels in Shown, and PXENCM,
        ' PXSITE and PXENCD in the site handlers.
        _USERSEC_POXMISC.Initialize()
        _USERSEC_GLNOTEPO.Initialize()
        _USERSEC_GLNOTERQ.Initialize()
        _USERSEC_GLNOTEPM.Initialize()
        _USERSEC_PXENCM.Initialize()
        _USERSEC_PXENCD.Initialize()
        _USERSEC_PXSITE.Initialize()
        _USERSEC_POCO.Initialize()
    End Sub
#End Region
#Region "FORM EVENTS"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The progress display is closed before the security check, so it is gone even when the
        ' form closes at once.
        Call CloseProgress()

        ' The form closes from inside Load, and FormClosing still runs, including SaveSettings,
        ' although LoadSettings was skipped on this path.
        If Not _USERSEC_POCO.POHeaderDataEnabled Then
            MsgBox("Changing the PO Header Data is not enabled in POCO security.", MsgBoxStyle.OkOnly, "Purchase Order Change Orders")
            Me.Close()
        Else
            'Display toolbar status.
            Call LoadSettings()
            Call SetupToolbar()
            Call SetupMenuIcons()
            Call setUpStatusStrips()
            Call GetEditPOType()
            'Load drop down data.
            Call LoadDropDowns()
        End If

    End Sub

    ''' <summary>
    ''' Shown runs after Load has finished. A MiscFieldLabel of "Project" gives the label
    ''' "Project:", and the data is displayed only once the form is visible.
    ''' </summary>
    Private Sub frmChangeHeader_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        lblMiscDate.Text = _USERSEC_POXMISC.MiscDateLabel & ":"
        lblMisc.Text = _USERSEC_POXMISC.MiscFieldLabel & ":"

        'Display data.
        Call DisplayData()
    End Sub


    ''' <summary>
    ''' Cancel keeps the form open. Yes saves with SaveData(False) and keeps the form open if the
    ''' change order reports the update failed, so edits are not lost. No closes without saving.
    ''' SaveSettings runs only when the close goes ahead.
    ''' </summary>
    Private Sub frmChangeHeader_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _IsDirty Then
            Dim response As DialogResult

            response = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If response = DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf response = DialogResult.Yes Then
                SaveData(False)
                If Not CurrentCO.UpdateSuccessful Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        SaveSettings()
    End Sub
#End Region
#Region "CONTROL EVENTS"

#Region "TEXTBOX EVENTS"

    ''' <summary>
    ''' These text handlers only mark the form dirty.
    ''' </summary>
    Private Sub txtProg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProg.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtRoom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoom.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtMisc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMisc.TextChanged
        _IsDirty = True
    End Sub

    ''' <summary>
    ''' Typing a slash and then a character, such as "/A", fetches the program option "PXFOBA" for
    ''' the change order's district and replaces the text with its Data. The replacement raises this
    ''' handler again, and a new lookup happens only if the new text also starts with a slash and a
    ''' non-blank character.
    ''' </summary>
    Private Sub txtFOB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFOB.TextChanged
        Dim ProgOptResult As GlobalServerCalls.ProgramOptionRecord

        _IsDirty = True

        Try
            ' Mid returns an empty string past the end instead of throwing, so a lone "/" does
            ' nothing until a second character is typed.
            If Mid(txtFOB.Text, 1, 1) = "/" Then
                If Mid(txtFOB.Text, 2, 1).Trim <> "" Then

                    ' The form is disabled during the server call to block input, and it is
                    ' re-enabled in the Catch as well as on success.
                    Me.Enabled = False
                    ProgOptResult = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, New GlobalServerCalls.GetProgOptionRecordParms(CurrentCO.District, "PXFOB" & Mid(txtFOB.Text, 2, 1)))
                    Me.Enabled = True

                    ' A Nothing result means no option exists under that key; the typed text is
                    ' left as it is.
                    If IsNothing(ProgOptResult) Then
                        MsgBox("The substitute text specified does not exist.", MsgBoxStyle.OkOnly, "Change PO Header Data")
                    Else
                        txtFOB.Text = ProgOptResult.Value.Data
                    End If
                End If
            End If
        Catch ex As Exception
            Me.Enabled = True
            MsgBox("The substitute text could not be retrieved: " & ex.Message, MsgBoxStyle.OkOnly, "Change PO Header Data")
        End Try
    End Sub

    ''' <summary>
    ''' Works the same as the FOB shortcut with the key prefix "PXTRM", for example "/2" looks up
    ''' "PXTRM2". A failure here only re-enables the form and shows no message.
    ''' </summary>
    Private Sub txtTerms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTerms.TextChanged
        Dim ProgOptResult As GlobalServerCalls.ProgramOptionRecord

        _IsDirty = True

        Try
            If Mid(txtTerms.Text, 1, 1) = "/" Then
                If Mid(txtTerms.Text, 2, 1).Trim <> "" Then

                    Me.Enabled = False
                    ProgOptResult = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, New GlobalServerCalls.GetProgOptionRecordParms(CurrentCO.District, "PXTRM" & Mid(txtTerms.Text, 2, 1)))
                    Me.Enabled = True

                    If IsNothing(ProgOptResult) Then
                        MsgBox("The substitute text specified does not exist.", MsgBoxStyle.OkOnly, "Change PO Header Data")
                    Else
                        txtTerms.Text = ProgOptResult.Value.Data
                    End If
                End If
            End If
        Catch ex As Exception
            Me.Enabled = True
        End Try
    End Sub

    Private Sub txtPOType_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPOType.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtTax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTax.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscount.TextChanged
        _IsDirty = True
    End Sub
#End Region
#Region "COMBO EVENTS"
    Private Sub cboReleased_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReleased.SelectedIndexChanged
        _IsDirty = True
    End Sub

    ''' <summary>
    ''' When a site is required, the selected value is copied into txtSite. A Nothing SelectedValue
    ''' makes ToString throw, and the empty Catch ignores it.
    ''' </summary>
    Private Sub cboSite_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSite.SelectedIndexChanged
        _IsDirty = True
        Try
            If _USERSEC_PXENCM.SiteRequired Then
                txtSite.Text = cboSite.SelectedValue.ToString
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtSite_TextChanged(sender As Object, e As EventArgs) Handles txtSite.TextChanged
        _IsDirty = True
    End Sub
    ''' <summary>
    ''' A non-blank site is padded to four digits, so "12" becomes "0012". The checks below are
    ''' tried in order, and the first one that fails shows a message and sets e.Cancel, which keeps
    ''' focus in the box.
    ''' </summary>
    Private Sub txtSite_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSite.Validating
        If txtSite.Text.Trim <> "" Then
            txtSite.Text = txtSite.Text.PadLeft(4, "0"c)
        End If

        'This change is so site based users will have their site locked.
        'Back end logic only allows a site based logon to release buyer or requistion
        'orders to their own site.
        If _USERSEC_GUIPURCH.LogonSiteUser AndAlso TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite <> txtSite.Text Then
            ' A site-logon user may only enter their own logon site.
            MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            e.Cancel = True
        ElseIf _USERSEC_GUIPURCH.RemoteEntryUser AndAlso Not _USERSEC_PXSITE.SiteTableFilled AndAlso Not _USERSEC_PXENCD.RemoteSiteOverride AndAlso TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite <> txtSite.Text Then
            MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            e.Cancel = True
        ElseIf _USERSEC_GUIPURCH.RemoteEntryUser AndAlso _USERSEC_PXSITE.SiteTableFilled AndAlso Not _USERSEC_PXSITE.ValidSite(txtSite.Text) AndAlso Not _USERSEC_PXENCD.RemoteSiteOverride Then
            MsgBox("This site is invalid for you.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            e.Cancel = True
        ElseIf _USERSEC_GUIPURCH.RemoteEntryUser AndAlso _USERSEC_PXENCM.SiteRequired AndAlso _dtSite.Rows.Find(txtSite.Text) Is Nothing Then
            MsgBox("A valid site must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            e.Cancel = True
        Else
            ' Once all checks pass, the combo follows the typed site. The Catch ignores values the
            ' combo cannot accept.
            If _USERSEC_PXENCM.SiteRequired Then
                Try
                    cboSite.SelectedValue = txtSite.Text
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    Private Sub cboBuyer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBuyer.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub txtBuyer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuyer.TextChanged
        _IsDirty = True
    End Sub

    Private Sub cboCommodity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCommodity.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub cboRouting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRouting.SelectedIndexChanged
        _IsDirty = True
    End Sub
    ''' <summary>
    ''' The Beg and End combos also re-run EnableDisableFields after marking the form dirty, unlike
    ''' the other combos.
    ''' </summary>
    Private Sub cboBeg1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg1.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub

    Private Sub cboBeg2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg2.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub

    Private Sub cboBeg3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg3.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub

    Private Sub cboBeg4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg4.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub

    Private Sub cboBeg5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg5.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub

    Private Sub cboEnd1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd1.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub

    Private Sub cboEnd2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd2.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub

    Private Sub cboEnd3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd3.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub

    Private Sub cboEnd4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd4.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub

    Private Sub cboEnd5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd5.SelectedIndexChanged
        _IsDirty = True
        Call EnableDisableFields()
    End Sub
    ''' <summary>
    ''' A non-blank selection copies the ship number into both txtShipNum and txtShipping and shows
    ''' the matching ShipText. A blank selection falls back to the first ship address. Exceptions
    ''' are swallowed, and EnableDisableFields runs either way because it sits after the Try.
    ''' </summary>
    Private Sub cboShipLoc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShipLoc.SelectedIndexChanged
        Dim rowFound As DataRow

        _IsDirty = True

        Try
            If cboShipLoc.Text.Trim <> "" Then
                'Format Combobox data into text fields.
                txtShipNum.Text = cboShipLoc.SelectedValue.ToString
                txtShipping.Text = cboShipLoc.SelectedValue.ToString

                rowFound = _dtShippingAddress.Rows.Find(txtShipNum.Text)

                If Not rowFound Is Nothing Then
                    txtBrowseShip.Text = rowFound.Item("ShipText").ToString
                End If
            Else
                DisplayFirstShipAddress()
            End If
        Catch ex As Exception

        End Try
        Call EnableDisableFields()

    End Sub

    ''' <summary>
    ''' Puts the combo and the shipping box back to the number held in txtShipNum.
    ''' </summary>
    Private Sub tsReturnShip_Click(sender As Object, e As EventArgs) Handles tsReturnShip.Click
        Try
            cboShipLoc.SelectedValue = txtShipNum.Text
            txtShipping.Text = txtShipNum.Text
            cboShipLoc.Focus()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Padding happens even when the box is blank, so "" becomes "0000" and "7" becomes "0007". The
    ''' result must be a key in _dtShippingAddress, or the box keeps focus. A valid number syncs the
    ''' combo and txtShipNum.
    ''' </summary>
    Private Sub txtShipping_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtShipping.Validating
        txtShipping.Text = txtShipping.Text.PadLeft(4, "0"c)
        If _dtShippingAddress.Rows.Find(txtShipping.Text) Is Nothing Then
            MsgBox("A valid shipping location must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            e.Cancel = True
        Else
            Try
                cboShipLoc.SelectedValue = txtShipping.Text
                txtShipNum.Text = txtShipping.Text
            Catch ex As Exception

            End Try
        End If

    End Sub
    Private Sub cboPOType_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPOType.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub cboConfirm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConfirm.SelectedIndexChanged
        _IsDirty = True
    End Sub
#End Region
#Region "TOOLSTRIP EVENTS"

    ''' <summary>
    ''' Selects the first entry whose first two characters equal txtAddNum; for example, "03"
    ''' matches an entry starting "03", and with no match the first entry is selected. An entry
    ''' shorter than two characters makes Substring throw, and the Catch leaves the selection
    ''' unchanged.
    ''' </summary>
    Private Sub mnuReturnAddr_Click(sender As Object, e As EventArgs) Handles mnuReturnAddr.Click
        Dim counter As Integer
        Dim foundit As Boolean

        Try
            For counter = 0 To cboAddressNum.ListCount - 1
                If cboAddressNum.List(counter).ToString.Substring(0, 2) = txtAddNum.Text Then
                    foundit = True
                    Exit For
                End If
            Next counter

            If foundit Then
                cboAddressNum.SelectedIndex = counter
            Else
                cboAddressNum.SelectedIndex = 0
            End If

            cboAddressNum.Focus()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same search and fallback as mnuReturnAddr_Click, driven from the toolstrip button.
    ''' </summary>
    Private Sub tsReturnAdd_Click(sender As Object, e As EventArgs) Handles tsReturnAdd.Click
        Dim counter As Integer
        Dim foundit As Boolean

        Try
            For counter = 0 To cboAddressNum.ListCount - 1
                If cboAddressNum.List(counter).ToString.Substring(0, 2) = txtAddNum.Text Then
                    foundit = True
                    Exit For
                End If
            Next counter

            If foundit Then
                cboAddressNum.SelectedIndex = counter
            Else
                cboAddressNum.SelectedIndex = 0
            End If

            cboAddressNum.Focus()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The tsBeg buttons copy txtBegID into their combo's text. If the text matches a list item,
    ''' the selection change marks the form dirty and re-evaluates the fields.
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
    ''' The tsEnd buttons work the same way, using txtEndID.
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
    ''' <summary>
    ''' The first two characters are the address number. "00" clears the alternate address and
    ''' resets the tab title. Any other number, such as "05", shows that entry's FormattedAddress
    ''' and titles the tab "Additional (05)". A missing key or a Nothing dictionary throws inside
    ''' the Try, leaving the previous address shown, and EnableDisableFields still runs.
    ''' </summary>
    Private Sub cboAddressNum_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAddressNum.SelectedIndexChanged
        _IsDirty = True


        Try


            If cboAddressNum.Text.Substring(0, 2) = "00" Then
                txtAltAddress.Text = ""
                tabExtraAdd.Text = "Additional"
            Else
                txtAltAddress.Text = CurrVendorAddtlAddresses(cboAddressNum.Text.Substring(0, 2)).FormattedAddress
                tabExtraAdd.Text = "Additional (" & cboAddressNum.Text.Substring(0, 2) & ")"
            End If
        Catch ex As Exception

        End Try
        Call EnableDisableFields()
    End Sub


    ''' <summary>
    ''' The vendor address navigation buttons each hand off to the matching Display method.
    ''' </summary>
    Private Sub tsFirstAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstAdd.Click
        DisplayFirstVendorAddress()
    End Sub

    Private Sub tsPrevAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevAdd.Click
        DisplayPreviousVendorAddress()
    End Sub

    Private Sub tsNextAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextAdd.Click
        DisplayNextVendorAddress()
    End Sub

    Private Sub tsLastAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastAdd.Click
        Call DisplayLastVendorAddress()
    End Sub


    ''' <summary>
    ''' The ship address navigation buttons each hand off to the matching Display method.
    ''' </summary>
    Private Sub tsFirstShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstShip.Click
        Call DisplayFirstShipAddress()
    End Sub

    Private Sub tsPrevShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevShip.Click
        Call DisplayPreviousShipAddress()
    End Sub

    Private Sub tsNextShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextShip.Click
        Call DisplayNextShipAddress()
    End Sub

    Private Sub tsLastShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastShip.Click
        Call DisplayLastShipAddress()
    End Sub
    ''' <summary>
    ''' The beginning message buttons each hand off to their Display method; the end message buttons
    ''' below do the same.
    ''' </summary>
    Private Sub tsFirstBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstBeg.Click
        Call DisplayFirstBegMessage()
    End Sub
    Private Sub tsPrevBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevBeg.Click
        Call DisplayPreviousBegMessage()
    End Sub
    Private Sub tsNextBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextBeg.Click
        Call DisplayNextBegMessage()
    End Sub
    Private Sub tsLastBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastBeg.Click
        Call DisplayLastBegMessage()
    End Sub
    Private Sub tsFirstEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirstEnd.Click
        Call DisplayFirstEndMessage()
    End Sub
    Private Sub tsPrevEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrevEnd.Click
        Call DisplayPreviousEndMessage()
    End Sub
    Private Sub tsNextEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNextEnd.Click
        Call DisplayNextEndMessage()
    End Sub

    Private Sub tsLastEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLastEnd.Click
        Call DisplayLastEndMessage()
    End Sub

#End Region
#End Region
End Class
