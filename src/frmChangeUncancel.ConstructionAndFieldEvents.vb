' Drives a dialog that edits a change order uncanceling a purchase order: the constructor takes
' the caller's change order and puts the form in add mode, Load checks in POCO security that
' uncanceling is allowed before any setup runs, and Shown fills in labels and data once the form
' is visible. Field events set the shared _IsDirty flag, and FormClosing reads it to offer a save
' and keeps the form open when that save fails. Some handlers also act on the text entered: FOB
' and terms text expand "/x" shortcuts from server program options, site and shipping codes are
' zero-padded and checked, and toolbar return buttons copy stored values back into their combo
' boxes.
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangeUncancel
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

    'Grid Columns that will be used
    Private WithEvents _AcctCol As New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class bind to these grid columns' events with
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents _PercentCol As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxColumn
    Private WithEvents _CheckCol As New DataGridViewCheckBoxColumn
    Private WithEvents _LookupCol As New DataGridViewButtonColumn

    ''' <summary>
    ''' Each lookup table below is added to this one DataSet as the form is constructed, so the
    ''' table names must stay unique within it; adding a second table under an existing name throws.
    ''' </summary>
    Private _dsDropDownLists As New DataSet("DropDownList")
    Private _dtConfirmMsg As DataTable = _dsDropDownLists.Tables.Add("ConfirmMsg")
    Private _dtReleased As DataTable = _dsDropDownLists.Tables.Add("Released")
    Private _dtCancel As DataTable = _dsDropDownLists.Tables.Add("Cancel")
    ''' <summary>
    ''' The shipping handlers call Rows.Find on this table with the zero-padded shipping number, so
    ''' a primary key must be set on it before they run, and the label shown for a location comes
    ''' from its ShipText column.
    ''' </summary>
    Private _dtShippingAddress As DataTable = _dsDropDownLists.Tables.Add("ShipAddress")
    Private _dtCommodity As DataTable = _dsDropDownLists.Tables.Add("Commodity")
    Private _dtRouting As DataTable = _dsDropDownLists.Tables.Add("Routing")
    ''' <summary>
    ''' Read by VendorHasAddtlAddresses, where Nothing and an empty dictionary both count as no
    ''' additional addresses.
    ''' </summary>
    Friend Property CurrVendorAddtlAddresses As Generic.Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    Private _Vendor As New TELTANORSystem.Databases.GLDSYS.VENDOR("Initialize")
    Private _booNoVendor As Boolean = False
    Private _booAccountChange As Boolean = False
    Private _booPercentChange As Boolean = False
    Private _booLoadingNewReq As Boolean = False
    Private _booOverrideMode As Boolean = False
    Private _VendorFieldValue As String = ""
    ''' <summary>
    ''' Set by every field change handler below and read in FormClosing to decide whether to prompt
    ''' for a save.
    ''' </summary>
    Private _IsDirty As Boolean = False
    Private _booPONotesExist As Boolean = False
    Private _booPMNotesExist As Boolean = False
    Private _booRQNotesExist As Boolean = False

    Private _booPOQuickViewHasData As Boolean = False
#End Region

#Region "Variables added to support paging"
    Private _RecordPointer As Integer = 0
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Returns True only when the dictionary exists and holds at least one entry; otherwise nothing
    ''' assigns the result, so the function returns the Boolean default False.
    ''' </summary>
    Private Function VendorHasAddtlAddresses() As Boolean
        If Not CurrVendorAddtlAddresses Is Nothing AndAlso CurrVendorAddtlAddresses.Count > 0 Then
            VendorHasAddtlAddresses = True
        End If
    End Function
    ''' <summary>
    ''' Setting the mode refreshes the status strips and field enabling. It is the form's own mode:
    ''' the change order stays in the mode frmChangeOrder keeps it in, as in the other change dialogs.
    ''' </summary>
    Public Property Mode() As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal Value As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            ' Stored before the refresh calls so that any of them reading Mode sees the new value.
            _Mode = Value
            setUpStatusStrips()
            EnableDisableFields()
            _LastPOQuickViewPONum = "" 'reset for each new mode
            _LastPOQuickViewReqNum = "" 'reset for each new mode
        End Set
    End Property
#End Region

#Region "Constants and Structures"
    ''' <summary>
    ''' The constructor replaces this initial instance with the change order the caller passes in,
    ''' before Mode is first set.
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
    ''' txtSite_Validating calls Rows.Find on this table with the padded site code, which needs a
    ''' primary key on the table.
    ''' </summary>
    Private _dtSite As New DataTable("SiteTypeDataSet")
    Private _dtSiteColumnAdded As Boolean = False
    Private _booREQBlockedBySite As Boolean = False
#End Region

#Region "initialization"

    ''' <summary>
    ''' InitializeComponent runs first so the controls exist before the date picker style and date
    ''' clearing reach them. The security records are initialized only after the Mode setter has
    ''' already refreshed the status strips and field enabling, so that refresh runs before these
    ''' Initialize calls.
    ''' </summary>
    Public Sub New(ByRef PassChangeOrder As ChangeOrder)
        InitializeComponent()

        ChangeDatePickerStyle(Me, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.DropDown)
        ClearDates(Me)
        ' The passed change order must be assigned before Mode is set: the Mode setter's status
        ' strips and field enabling read CurrentCO.
        CurrentCO = PassChangeOrder
        Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.acAdd 'this is always an Add mode type form
        _USERSEC_POXMISC.Initialize()
        _USERSEC_GLNOTEPO.Initialize()
        _USERSEC_GLNOTERQ.Initialize()
        _USERSEC_GLNOTEPM.Initialize()
        _USERSEC_PXENCM.Initialize()
        _USERSEC_PXENCD.Initialize()
        _USERSEC_PXSITE.Initialize()
        _USERSEC_POCO.Initialize()
    End Sub

    Private Sub frmChangeUncancel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyClass.KeyPress
        ' Any keystroke on the form clears the status message.
        DisplayStatus("")
    End Sub

    ''' <summary>
    ''' Its Handles clause binds it to MouseMove, so the status line is cleared on every mouse
    ''' movement over the form's surface, not only on clicks.
    ''' </summary>
    Private Sub frmChangeUncancel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyClass.MouseMove
        DisplayStatus("")
    End Sub
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CloseProgress comes before the security check, so the progress display is closed even
        ' when the form then shuts at once.
        Call TELTANORGlobal.CloseProgress()
        ' With uncanceling disabled, the form closes and none of the setup calls below run; Close
        ' still raises FormClosing, which calls SaveSettings although LoadSettings has not run.
        If _USERSEC_POCO.CancelPOEnabled = False Then
            MsgBox("Uncanceling the PO is not enabled in POCO security.", , "Purchase Order Change Orders")
            Me.Close()
            Exit Sub
        End If
        Call LoadSettings()
        Call SetupToolbar()
        Call SetupMenuIcons()
        Call setUpStatusStrips()
        Call GetEditPOType()
        Call LoadDropDowns()
    End Sub
    Private Sub frmChangeUncancel_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The caption labels take the names configured in POXMISC security plus a colon, and
        ' DisplayData runs only once the form is visible.
        lblMiscDate.Text = _USERSEC_POXMISC.MiscDateLabel & ":"
        lblMisc.Text = _USERSEC_POXMISC.MiscFieldLabel & ":"
        Call DisplayData()
    End Sub
    Private Sub frmChangeUncancel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyClass.FormClosing
        ' Cancel keeps the form open; Yes saves with False passed and keeps the form open when the
        ' change order reports UpdateSuccessful = False; No closes without saving. SaveSettings is
        ' reached only when the close goes ahead.
        If _IsDirty Then
            Dim Result As DialogResult = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If Result = DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf Result = DialogResult.Yes Then
                Call SaveData(False)
                If CurrentCO.UpdateSuccessful = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        Call SaveSettings()
    End Sub

#End Region

#Region "Form Control Events"

    '*************************************************
    '************** POData Tab Events*****************
    '*************************************************
    Private Sub txtProg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProg.TextChanged
        ' TextChanged also fires when code assigns Text, so values loaded by code set the dirty
        ' flag just as typing does.
        _IsDirty = True
    End Sub
    Private Sub txtRoom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoom.TextChanged
        _IsDirty = True
    End Sub
    Private Sub txtMisc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMisc.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtFOB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFOB.TextChanged
        _IsDirty = True
        Try
            ' Typing "/" and then a non-blank character, e.g. "/A", looks up program option
            ' "PXFOBA" for the change order's district and replaces the box with its data. A lone
            ' "/" does not trigger it, because Mid past the end of the string returns an empty
            ' string.
            If Mid(txtFOB.Text, 1, 1) = "/" AndAlso Mid(txtFOB.Text, 2, 1).Trim <> "" Then
                Dim SubstituteText As GlobalServerCalls.ProgramOptionRecord
                Dim Parms As New GlobalServerCalls.GetProgOptionRecordParms(CurrentCO.District, "PXFOB" & Mid(txtFOB.Text, 2, 1))
                ' The form is disabled during the server call so no input arrives meanwhile, and
                ' the Catch enables it again if the call throws.
                Me.Enabled = False
                SubstituteText = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, Parms)
                Me.Enabled = True
                If IsNothing(SubstituteText) Then
                    MsgBox("The substitute text specified does not exist.", , "Change PO Uncancel")
                Else
                    ' Assigning Text raises TextChanged again; the lookup repeats only if the
                    ' substitute text itself begins with "/" and a non-blank character.
                    txtFOB.Text = SubstituteText.Value.Data
                End If
            End If
        Catch ex As Exception
            Me.Enabled = True
            MsgBox("The substitute text could not be retrieved: " & ex.Message, , "Change PO Uncancel")
        End Try
    End Sub
    Private Sub txtTerms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTerms.TextChanged
        _IsDirty = True
        Try
            ' Same shortcut as the FOB box but keyed "PXTRM" plus the character, e.g. "/2" looks
            ' up "PXTRM2".
            If Mid(txtTerms.Text, 1, 1) = "/" AndAlso Mid(txtTerms.Text, 2, 1).Trim <> "" Then
                Dim SubstituteText As GlobalServerCalls.ProgramOptionRecord
                Dim Parms As New GlobalServerCalls.GetProgOptionRecordParms(CurrentCO.District, "PXTRM" & Mid(txtTerms.Text, 2, 1))
                Me.Enabled = False
                SubstituteText = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, Parms)
                Me.Enabled = True
                If IsNothing(SubstituteText) Then
                    MsgBox("The substitute text specified does not exist.", , "Change PO Uncancel")
                Else
                    txtTerms.Text = SubstituteText.Value.Data
                End If
            End If
        Catch ex As Exception
            Me.Enabled = True
            MsgBox("The substitute text could not be retrieved: " & ex.Message, , "Change PO Uncancel")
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

    Private Sub cboSite_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSite.SelectedIndexChanged
        _IsDirty = True
        Try
            ' When a site is required, the chosen site code is copied into txtSite; a missing
            ' selection makes ToString throw, the empty Catch swallows it, and txtSite stays as it
            ' was.
            If _USERSEC_PXENCM.SiteRequired Then txtSite.Text = cboSite.SelectedValue.ToString
        Catch
        End Try
    End Sub
    Private Sub txtSite_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSite.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtSite_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSite.Validating
        ' A non-blank entry is zero-padded to four characters, e.g. "12" becomes "0012", before
        ' any comparison; a blank entry stays blank.
        If txtSite.Text.Trim <> "" Then txtSite.Text = txtSite.Text.PadLeft(4, "0"c)
        ' Users tied to their logon site may enter only that exact site; e.Cancel keeps focus in
        ' the box until the entry passes.
        If _USERSEC_GUIPURCH.LogonSiteUser AndAlso TELTANORClass.UserSite <> txtSite.Text Then
            MsgBox("Invalid site.", , "Change PO Uncancel")
            e.Cancel = True
            Exit Sub
        Else
            ' For remote entry users: with no site table filled, only their own site is accepted
            ' unless the remote override is set; with the table filled, the site must pass
            ' ValidSite unless the override is set.
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                If _USERSEC_PXSITE.SiteTableFilled = False AndAlso Not _USERSEC_PXENCD.RemoteSiteOverride AndAlso TELTANORClass.UserSite <> txtSite.Text Then
                    MsgBox("Invalid site.", , "Change PO Uncancel")
                    e.Cancel = True
                    Exit Sub
                ElseIf _USERSEC_PXSITE.SiteTableFilled AndAlso Not _USERSEC_PXSITE.ValidSite(txtSite.Text) AndAlso Not _USERSEC_PXENCD.RemoteSiteOverride Then 'site table is filled and isn't valid and no override
                    MsgBox("This site is invalid for you.", , "Change PO Uncancel")
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' Even after the checks above, remote entry users must give a site that exists as a row of
        ' _dtSite whenever a site is required.
        If _USERSEC_GUIPURCH.RemoteEntryUser AndAlso _USERSEC_PXENCM.SiteRequired AndAlso _dtSite.Rows.Find(Me.txtSite.Text) Is Nothing Then
            MsgBox("A valid site must be entered.", , "Change PO Uncancel")
            e.Cancel = True
            Exit Sub
        End If
        ' Keeps the combo in step with the typed code; a code the combo cannot select is ignored
        ' by the empty Catch.
        If _USERSEC_PXENCM.SiteRequired Then
            Try
                cboSite.SelectedValue = txtSite.Text
            Catch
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

    '*************************************************
    '*********** Financial Tab Events ****************
    '*************************************************
    Private Sub cboBeg1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg1.SelectedIndexChanged
        ' Each begin and end account combo marks the form dirty and reruns EnableDisableFields on
        ' every selection change, so field enabling follows the current account choices.
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboBeg2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg2.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboBeg3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg3.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboBeg4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg4.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboBeg5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBeg5.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboEnd1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd1.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboEnd2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd2.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboEnd3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd3.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboEnd4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd4.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub
    Private Sub cboEnd5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd5.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub


    '*************************************************
    '************** comboAddrNumlocation Events***********
    '*************************************************
    Private Sub cboShipLoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboShipLoc.SelectedIndexChanged
        _IsDirty = True
        Try
            ' A non-blank choice copies the location number into both txtShipNum and txtShipping
            ' and shows its ShipText; a blank choice falls back to DisplayFirstShipAddress. Any
            ' exception is swallowed, and the field enabling below runs in both cases.
            If cboShipLoc.Text.Trim <> "" Then
                txtShipNum.Text = cboShipLoc.SelectedValue.ToString
                txtShipping.Text = cboShipLoc.SelectedValue.ToString
                Dim dr As DataRow = _dtShippingAddress.Rows.Find(txtShipNum.Text)
                If Not dr Is Nothing Then
                    txtBrowseShip.Text = dr("ShipText").ToString
                End If
            Else
                DisplayFirstShipAddress()
            End If
        Catch
        End Try
        EnableDisableFields()
    End Sub
    Private Sub tsReturnShip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsReturnShip.Click
        ' Restores the combo and the typed shipping code from the number kept in txtShipNum.
        Try
            cboShipLoc.SelectedValue = txtShipNum.Text
            txtShipping.Text = txtShipNum.Text
            cboShipLoc.Focus()
        Catch
        End Try
    End Sub
    Private Sub txtShipping_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShipping.Validating
        ' The code is padded before the lookup, so "7" is looked up as "0007" and an empty entry
        ' as "0000", which must also exist in the table to pass.
        txtShipping.Text = txtShipping.Text.PadLeft(4, "0"c)
        If _dtShippingAddress.Rows.Find(txtShipping.Text) Is Nothing Then
            MsgBox("A valid shipping location must be entered.", , "Change PO Uncancel")
            e.Cancel = True
            Exit Sub
        End If
        Try
            ' Only a code that exists in the table reaches here; the combo and txtShipNum are then
            ' brought in line with it.
            cboShipLoc.SelectedValue = txtShipping.Text
            txtShipNum.Text = txtShipping.Text
        Catch
        End Try
    End Sub

    '*************************************************
    '************** POType Events*****************
    '*************************************************
    Private Sub cboPOType_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPOType.SelectedIndexChanged
        _IsDirty = True
    End Sub

    '*************************************************
    '************** Pay Conf Events*****************
    '*************************************************

    Private Sub cboConfirm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConfirm.SelectedIndexChanged
        _IsDirty = True
    End Sub

    '*************************************************
    '*********** Address Tab Events *****************
    '*************************************************
    'Primary Address
    Private Sub mnuReturnAddr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReturnAddr.Click

        Dim intLoop As Integer
        Dim booFound As Boolean
        Try
            ' Matches txtAddNum against the first two characters of each list item. An item
            ' shorter than two characters throws, and the empty Catch leaves the selection
            ' unchanged; with no match, the first item is selected.
            For intLoop = 0 To cboAddressNum.ListCount - 1
                If cboAddressNum.List(intLoop).ToString.Substring(0, 2) = txtAddNum.Text Then
                    booFound = True
                    Exit For
                End If
            Next intLoop

            If booFound = True Then
                cboAddressNum.SelectedIndex = intLoop
            Else
                cboAddressNum.SelectedIndex = 0
            End If
            cboAddressNum.Focus()
        Catch ex As Exception
        End Try

    End Sub
    'Addt'l Address
    Private Sub tsReturnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsReturnAdd.Click

        Dim intLoop As Integer
        Dim booFound As Boolean
        Try
            ' Same lookup against the same combo and text box as mnuReturnAddr, so a change to one
            ' should be made to the other.
            For intLoop = 0 To cboAddressNum.ListCount - 1
                If cboAddressNum.List(intLoop).ToString.Substring(0, 2) = txtAddNum.Text Then
                    booFound = True
                    Exit For
                End If
            Next intLoop

            If booFound = True Then
                cboAddressNum.SelectedIndex = intLoop
            Else
                cboAddressNum.SelectedIndex = 0
            End If
            cboAddressNum.Focus()
        Catch ex As Exception
        End Try

    End Sub

#Region "Account Number Account"
    Private Sub tsBeg1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg1.Click
        ' Each begin button copies txtBegID into its combo; assigning Text can change the
        ' selection and so raise that combo's SelectedIndexChanged, which marks the form dirty and
        ' reruns field enabling.
        Try
            cboBeg1.Text = txtBegID.Text
        Catch
        End Try
    End Sub

    Private Sub tsBeg2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg2.Click
        Try
            cboBeg2.Text = txtBegID.Text
        Catch
        End Try

    End Sub

    Private Sub tsBeg3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg3.Click
        Try
            cboBeg3.Text = txtBegID.Text
        Catch
        End Try
    End Sub

    Private Sub tsBeg4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg4.Click
        Try
            cboBeg4.Text = txtBegID.Text
        Catch
        End Try

    End Sub

    Private Sub tsBeg5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg5.Click
        Try
            cboBeg5.Text = txtBegID.Text
        Catch
        End Try
    End Sub

    Private Sub tsEnd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd1.Click
        ' Each end button does the same with txtEndID for its matching end combo, with errors
        ' swallowed the same way.
        Try
            cboEnd1.Text = txtEndID.Text
        Catch
        End Try
    End Sub

    Private Sub tsEnd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd2.Click
        Try
            cboEnd2.Text = txtEndID.Text
        Catch
        End Try
    End Sub

    Private Sub tsEnd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd3.Click
        Try
            cboEnd3.Text = txtEndID.Text
        Catch
        End Try
    End Sub

    Private Sub tsEnd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd4.Click
        Try
            cboEnd4.Text = txtEndID.Text
        Catch
        End Try
    End Sub

    Private Sub tsEnd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnd5.Click
        Try
            cboEnd5.Text = txtEndID.Text
        Catch
        End Try
    End Sub

#End Region

#End Region

End Class
