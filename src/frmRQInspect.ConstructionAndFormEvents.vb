' Drives the requisition inspect form's lifecycle: the constructor applies security-driven field
' settings and sets the form mode, Load prepares toolbars and drop-down data, and Shown either
' starts a new or copied requisition or loads an existing one before running the action named by
' FormOption. The Mode property is the single point where the form mode reaches CurrentReq, the
' status strips and field enabling. Closing offers to save pending changes, and the remaining
' handlers cover the tax-default menu, linking the requisition to a stores order and opening
' preview, help and attachment windows.
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases.GLPOSYS
Imports TELTANORSystem.Databases.TELTANORDEFAULTS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations


Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid columns built once per form instance; the account, check and lookup columns are held as
    ''' fields so other parts of the class can refer to the same column objects.
    ''' </summary>
    Dim _AcctCol As New TELTANORSystem.GUI.Controls.TELTANORAccountClassColumn
    'PROD-14032 PROD-14031 - Add % column to accounting grid
    Dim _PercentCol As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxColumn
    Dim _CheckCol As New DataGridViewCheckBoxColumn
    Dim _LookupCol As New DataGridViewButtonColumn

    ''' <summary>
    ''' Each lookup table below is created by Tables.Add during field initialization, so every one
    ''' belongs to this one DataSet and exists before the constructor body runs.
    ''' </summary>
    Dim _dsDropDownLists As New DataSet("DropDownList")
    Dim _dtConfirmMsg As DataTable = _dsDropDownLists.Tables.Add("ConfirmMsg")
    Dim _dtReleased As DataTable = _dsDropDownLists.Tables.Add("Released")
    Dim _dtTaxSetting As DataTable = _dsDropDownLists.Tables.Add("TaxSetting")
    Dim _dtShippingAddress As DataTable = _dsDropDownLists.Tables.Add("ShipAddress")
    Dim _dtCommodity As DataTable = _dsDropDownLists.Tables.Add("Commodity")
    Dim _dtRouting As DataTable = _dsDropDownLists.Tables.Add("Routing")
    Dim _dtWarehouse As DataTable = _dsDropDownLists.Tables.Add("Warehouse")
    Dim _Vendor As New VENDOR("Initialize")
    Dim _booNoVendor As Boolean = False

    Dim _booAccountChange As Boolean = False
    Dim _booPercentChange As Boolean = False
    Dim _booLoadingNewReq As Boolean = False

    ''' <summary>
    ''' Declared WithEvents and also wired with AddHandler in Form1_Load, so its RecordsChanged
    ''' event reaches QuickViewRecordsChanged.
    ''' </summary>
    Dim WithEvents _frmViewFilesQuick As New frmViewFilesQuick()
    Dim _booPOQuickViewHasData As Boolean = False
    Dim _RecordPointer As Short = 0
    Dim CurrentReq As New Requisition()
    Dim internalAcctControl As New TELTANORSystem.GUI.Controls.TELTANORAccountClass


    Dim _booOverrideMode As Boolean = False
    Dim _ProgramMovingToCell As Boolean = False
    Dim _VendorFieldValue As String = ""
    Dim _IsDirty As Boolean = False
    Dim _booPOAutoNumbered As Boolean = False
    Dim _booRQAutoNumbered As Boolean = False

    Dim _booWarningGiven As Boolean = False

    Dim _booPONotesExist As Boolean = False
    Dim _booPMNotesExist As Boolean = False
    Dim _booRQNotesExist As Boolean = False
    Dim _FormOption As String = " "
    Dim _booNeedToCallAgain As Boolean = False

    Dim _holdDefaultGroup As String = ""
    Dim _booCellNeedsEdited As Boolean = False
    Dim _booNeedToReloadRouting As Boolean = False

    Dim _dtSite As New DataTable("SiteTypeDataSet")
    Dim _dtSiteColumnAdded As Boolean = False
    Dim _booREQBlockedBySite As Boolean = False
    Dim saveStarted As Boolean = False

    Dim P_PDFData As New GlobalServerCalls.PDFData
    Dim C_PDFData As New GlobalServerCalls.PDFData
    Dim gettingPDF As Boolean = False
    Dim _ErrorOnPseduoCode As Boolean = False
    Dim _SurpressVendorError As Boolean = False
    Dim _GroupFoundForUser As Boolean = False
    ''' <summary>
    ''' Untyped, so it holds an Object; the tax menu handlers set it to "B" (mixed), "Y" (all
    ''' taxable) or "N" (all non-taxable), and "B" matches the Mixed item being the starting choice.
    ''' </summary>
    Dim _TaxDefault = "B"

#Region " Child Vendor Address Code"
    Private WithEvents _currVendorAddtlAddresses As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    Friend Property CurrVendorAddtlAddresses() As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get
        Set(ByVal Value As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when a dictionary is assigned and it has at least one entry; in every other case
    ''' the function ends without a Return, so Visual Basic hands back the default False.
    ''' </summary>
    Private Function VendorHasAddtlAddresses() As Boolean
        If Not CurrVendorAddtlAddresses Is Nothing AndAlso CurrVendorAddtlAddresses.Count > 0 Then
            Return True
        End If
    End Function


#End Region

    Public Property FormOption() As String
        Get
            Return _FormOption
        End Get
        Set(ByVal Value As String)
            _FormOption = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter is the one place the form mode spreads: it pushes the mode to CurrentReq, drops
    ''' the dirty flag on entering read-only mode so closing will not prompt to save, refreshes the
    ''' status strips and field enabling, and clears the remembered quick-view PO and requisition
    ''' numbers.
    ''' </summary>
    Public Property Mode() As DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal Value As DATA_FORM_MODE)
            _Mode = Value
            CurrentReq.Mode = _Mode
            If _Mode = DATA_FORM_MODE.READ_ONLY_MODE Then
                _IsDirty = False
            End If
            setUpStatusStrips()
            EnableDisableFields()
            _LastPOQuickViewPONum = ""
            _LastPOQuickViewReqNum = ""
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent has to run first because setting Mode below calls setUpStatusStrips and
    ''' EnableDisableFields, which work on the form's controls.
    ''' </summary>
    Public Sub New(ByVal formMode As DATA_FORM_MODE, Optional ByVal strOption As String = " ")
        InitializeComponent()

        modGlobal.ChangeDatePickerStyle(Me, TELTANORDatePickerStyle.DropDown)
        modGlobal.ClearDates(Me)

        ' Mode is set before the security checks below, so the ADD_MODE test for the override
        ' checkbox sees the requested mode.
        Mode = formMode
        FormOption = strOption

        _USERSEC_POXMISC.Initialize()
        _USERSEC_GLNOTEPO.Initialize()
        _USERSEC_GLNOTERQ.Initialize()
        _USERSEC_GLNOTEPM.Initialize()
        _USERSEC_PXSITE.Initialize()

        ' Each field flagged in the PXRQTXT security settings is made to force upper-case input;
        ' fields that are not flagged keep whatever case the user types.
        If UserSecurityManager.USERSEC_PXRQTXT.POType Then
            txtPOType.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.Description Then
            txtDescription.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.SubmittedBy Then
            txtSubmittedBy.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.Terms Then
            txtTerms.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.FOB Then
            txtFOB.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.Program Then
            txtProg.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.Room Then
            txtRoom.EnforceUpperCase = True
        End If
        If UserSecurityManager.USERSEC_PXRQTXT.Misc Then
            txtMisc.EnforceUpperCase = True
        End If

        ' The PO-number override checkbox is shown only when adding, the user may override the
        ' odometer, is not a remote-entry user, and odometer numbering is not disabled.
        If _USERSEC_PXENCD.OverridePOOdometer AndAlso Not _USERSEC_GUIPURCH.RemoteEntryUser AndAlso Not _USERSEC_GUIPURCH.OdometerDisabled AndAlso Mode = DATA_FORM_MODE.ADD_MODE Then
            chkPOOverride.Visible = True
        End If

        ' Exactly one of the two warehouse controls is visible: the combo box when warehouse
        ' processing and the stores link are both allowed for a non-remote user, otherwise a
        ' disabled text box that cannot be typed into.
        If _USERSEC_PXENCM.WarehouseProcessing AndAlso _USERSEC_PXENCD.QCCAllowPOStoresLink AndAlso Not _USERSEC_GUIPURCH.RemoteEntryUser Then
            cboWarehouse.Visible = True
            txtWarehouse.Visible = False
        Else
            cboWarehouse.Visible = False
            txtWarehouse.Visible = True
            txtWarehouse.Enabled = False
        End If

        ToolTip1.SetToolTip(chkPOOverride, "If you wish to override the auto-numbered Purchase Order number, then check this box.")
    End Sub

    ''' <summary>
    ''' Any keystroke on the form clears the status message.
    ''' </summary>
    Private Sub frmRQInspect_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        DisplayStatus("")

    End Sub

    ''' <summary>
    ''' Despite its name this handles MouseMove, so the status message is cleared each time the
    ''' mouse moves over the form itself.
    ''' </summary>
    Private Sub frmRQInspect_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        DisplayStatus("")
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()

        LoadSettings()
        SetupToolbar()
        SetupMenuIcons()
        setUpStatusStrips()

        ' Files saved from the grid go to the temp folder under the user's data path.
        grdMain.FileSaveLocation = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"

        GetEditPOType()
        LoadDropDowns()

        lblconflict.Visible = False

        ' The delete menu text follows the CancelIsDelete setting, so the same menu item reads as
        ' deleting an item or deleting the requisition.
        If _USERSEC_PXENCD.CancelIsDelete Then
            mnuDeleteReq.Text = "Delete Item"
        Else
            mnuDeleteReq.Text = "Delete Requisition"
        End If


        AddHandler _frmViewFilesQuick.RecordsChanged, AddressOf QuickViewRecordsChanged
    End Sub

    ''' <summary>
    ''' Runs after Load, so the grid is formatted and the drop-down tables are filled before a
    ''' requisition is added or read into them.
    ''' </summary>
    Private Sub frmRQInspect_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        lblMiscDate.Text = _USERSEC_POXMISC.MiscDateLabel & ":"
        lblMisc.Text = _USERSEC_POXMISC.MiscFieldLabel & ":"
        FormatMainGrid()

        If Mode = DATA_FORM_MODE.ADD_MODE Then
            ' In add mode a shared flag chooses between setting up a copied requisition and
            ' starting a blank one.
            If modGlobal.booCopyEditFirst Then
                SetupAddforCopiedReq()
            Else
                AddNewRequisition()
            End If
        Else
            GetRequisition()
        End If

        'Initialize budget checking for this req
        CurrentReq.InitializeBudgetCheck()
        ' Budget checking must be set up for the requisition now on the form; if it fails the form
        ' closes and Exit Sub stops every FormOption action below from running.
        If Not CurrentReq.BugetCheckingInitized Then
            MsgBox("Budget Checking could not be initialized, exiting.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Close()
            Exit Sub
        End If

        ' FormOption is one string, so at most one of these branches runs; for example "XR" runs
        ' only CancelRequisition and "X" runs only HoldForReview, while the default " " matches
        ' none and leaves the form in plain inspect mode.
        If FormOption = "P" Then
            ResetPrintDate()
        End If

        If FormOption = "S" Then
            SignOffToPurchasing()
        End If

        If FormOption = "T" Then
            TransferBackToRemote()
        End If

        If FormOption = "K" Then
            AssignPONumber()
        End If

        If FormOption = "B" Then
            InspectBBPFlags()
        End If

        If FormOption = "XR" Then
            CancelRequisition()
        End If

        If FormOption = "D" Then
            DeleteRequisition()
        End If

        If FormOption = "O" Then
            MakeCopy()
        End If

        If FormOption = "F" Then
            BoardActionUpdate()
        End If

        If FormOption = "G" Then
            BudgetActionUpdate()
        End If

        If FormOption = "J" Then
            HoldUnapprovePO()
        End If

        If FormOption = "X" Then
            HoldForReview()
        End If

    End Sub

    ''' <summary>
    ''' Mono's Close validates every box, also those never entered, where Windows validates only the
    ''' one with the focus: the vendor box reloaded its addresses (the form counted as changed and
    ''' offered to save again) and the site box refused a site outside the user's table (the form
    ''' would not close). A box is validated as it is left, and a save checks them all.
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return True
    End Function

    Private Sub frmRQInspect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A prompt appears only when the form is editable and has unsaved changes; read-only or
        ' unchanged forms close straight away.
        If Mode <> DATA_FORM_MODE.READ_ONLY_MODE Then
            If _IsDirty Then
                Dim dr As DialogResult
                dr = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                ' Cancel keeps the form open; Yes saves and keeps the form open when the update
                ' did not succeed, so a failed save never loses the edits; No falls through and
                ' closes without saving.
                If dr = DialogResult.Cancel Then
                    e.Cancel = True
                    Exit Sub
                ElseIf dr = DialogResult.Yes Then
                    SaveData(False)
                    If Not CurrentReq.UpdateSuccessful Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Reached on every close that is not cancelled, including when the user answered No.
        SaveSettings()
    End Sub

    ''' <summary>
    ''' The three tax menu items act as a radio group: each handler sets _TaxDefault and checks only
    ''' its own item.
    ''' </summary>
    Private Sub mnuMixedTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMixedTax.Click
        _TaxDefault = "B"
        mnuMixedTax.Checked = True
        mnuAllTax.Checked = False
        mnuAllNonTax.Checked = False
    End Sub

    Private Sub mnuAllTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAllTax.Click
        _TaxDefault = "Y"
        mnuMixedTax.Checked = False
        mnuAllTax.Checked = True
        mnuAllNonTax.Checked = False
    End Sub

    Private Sub mnuAllNonTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAllNonTax.Click
        _TaxDefault = "N"
        mnuMixedTax.Checked = False
        mnuAllTax.Checked = False
        mnuAllNonTax.Checked = True
    End Sub

    Private Sub tsbLinkStores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLinkStores.Click, tsbLinkStores.Click
        ' A wait cursor marks work already in progress, so a second click during a link is
        ' ignored; the Finally block always restores the cursor.
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Dim WhseBackup As DataTable
        Try
            ' When the security check answers "W", the user sees its warning and Cancel abandons
            ' the link before anything changes.
            If ((DIYRPOXDSecurity.CanUpdateReqErrorType = "W") AndAlso (MsgBox(DIYRPOXDSecurity.WarningMessage, MsgBoxStyle.OkCancel, "Requisition Change Warning") = MsgBoxResult.Cancel)) Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor ' Changes the cursor to a wait cursor.

            Dim strWarehouse As String = ""
            ' The dialog gets a copy of the warehouse table, so anything it does to its rows
            ' leaves _dtWarehouse untouched.
            WhseBackup = _dtWarehouse.Copy
            Dim frmSelect As New frmWarehouse(WhseBackup)
            Try
                frmSelect.ShowDialog(Me)
                ' The chosen value comes back through the shared _GenericPassString, and
                ' _booCancelled reports a cancelled dialog; Exit Try below jumps to Finally, so
                ' the cursor is still restored.
                strWarehouse = _GenericPassString
            Catch ex As Exception
            Finally
                frmSelect.Dispose()
            End Try

            If _booCancelled Then Exit Try

            If strWarehouse = "" Then
                MsgBox("A valid warehouse must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Exit Try
            End If

            ' One LinkInfo object is carried through three LinkToStores calls whose modes are
            ' odometer check, validate, then update, and each call stops the link with its DbError
            ' message if it fails.
            Dim LinkParams As New Requisition.LinkInfo

            With LinkParams
                .District = CurrentReq.District
                .Year = CurrentReq.Year
                .ReqNumber = CurrentReq.ReqNumber
                .PONumber = CurrentReq.PONumber
                .Warehouse = strWarehouse
                ' A placeholder order number used for the odometer check; it is replaced only when
                ' the check reports that the order was not auto-numbered.
                .OrderNumber = "000000"
                .SiteCode = CurrentReq.Site
                .Mode = Requisition.LinkInfo.CommandMode.OdometerCheck
            End With

            If Not CurrentReq.LinkToStores(LinkParams) Then
                MsgBox(LinkParams.DbError, MsgBoxStyle.OkOnly, "Requisition Entry")
                Exit Try
            End If

            ' Without an automatic number the user must type the stores order number, and an empty
            ' entry stops the link before validation.
            If Not LinkParams.AutoOdometered Then
                Dim frmSelect2 As New frmStoresNumber()
                Try
                    frmSelect2.ShowDialog(Me)
                    strWarehouse = _GenericPassString
                Catch ex As Exception
                Finally
                    frmSelect2.Dispose()
                End Try

                If _booCancelled Then
                    Exit Try
                End If

                If _GenericPassString = "" Then
                    MsgBox("A valid Order Number must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Exit Try
                End If
                LinkParams.OrderNumber = _GenericPassString
            End If

            LinkParams.Mode = Requisition.LinkInfo.CommandMode.ValidateData

            If Not CurrentReq.LinkToStores(LinkParams) Then
                MsgBox(LinkParams.DbError, MsgBoxStyle.OkOnly, "Requisition Entry")
                Exit Try
            End If

            LinkParams.Mode = Requisition.LinkInfo.CommandMode.UpdateData
            ' Only after the update succeeds is the requisition read again, so the form shows the
            ' new stores link.
            If CurrentReq.LinkToStores(LinkParams) Then
                MsgBox("Stores Order Number: " & LinkParams.OrderNumber & " was added.", MsgBoxStyle.OkOnly, "Requisition Entry")
                GetRequisition()
            Else
                MsgBox(LinkParams.DbError, MsgBoxStyle.OkOnly, "Requisition Entry")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Requisition Entry")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' While adding with warehouse processing and stores auto-numbering, picking a warehouse shows
    ''' "*New*" as the stores number and clearing it blanks the field; if SelectedValue is Nothing,
    ''' ToString throws and the empty Catch leaves the field unchanged.
    ''' </summary>
    Private Sub cboWarehouse_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWarehouse.SelectedIndexChanged
        Try
            If Mode = DATA_FORM_MODE.ADD_MODE Then
                If _USERSEC_PXENCM.WarehouseProcessing AndAlso _USERSEC_PXENCD.QCCAllowPOStoresLink AndAlso Not _USERSEC_GUIPURCH.RemoteEntryUser Then
                    If _USERSEC_PXENCM.AutoNumberStores Then
                        If cboWarehouse.SelectedValue.ToString <> "" Then
                            txtStores.Text = "*New*"
                        Else
                            txtStores.Text = ""
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuItemPreview_Click(sender As System.Object, e As System.EventArgs) Handles mnuItemPreview.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor ' Changes the cursor to a wait cursor.
            ' The preview opens modeless with the current requisition, so the cursor returns to
            ' normal as soon as it appears.
            Dim frmItemPreview As New frmRQItemPreview(CurrentReq)
            frmItemPreview.Show()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    Private Sub tsmTELTANORManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmTELTANORManual.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Opens the Purchasing help manual with no help key.
            TELTANORSystem.TELTANORNetBase.TELTANORClass.HelpAddRequest(TELTANORSystem.TELTANORNetBase.TELTANORClass.HelpDialogModeNET.HelpManual, TELTANORSystem.TELTANORNetBase.TELTANORClass.HelpManualsNET.Purchasing, String.Empty, TELTANORSystem.TELTANORNetBase.TELTANORClass.HelpKeyTypeNET.None)
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsmAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor ' Changes the cursor to a wait cursor.

            ' Uses the same wait-cursor guard as the other menu handlers, so a click during other
            ' work is ignored.
            EntryPoint.ShowAbout()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lnkAttachments_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAttachments.LinkClicked

        If Me.Cursor = Cursors.WaitCursor Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Servers reporting data type "MPE" get a modeless attachments window followed by an
            ' immediate GetAttachments refresh, which does not wait for that window to close;
            ' every other server gets a modal quick-view window that is disposed once it closes.
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
                Try
                    Dim MyForm As New frmAttachments(CurrentReq.District, CurrentReq.Year, CurrentReq.ReqNumber, CurrentReq.PONumber)
                    MyForm.Show()
                Catch ex As System.Exception

                End Try
                GetAttachments()

            Else
                Try
                    Dim VAttachment As New frmViewFilesQuick
                    With CurrentReq
                        ' The quick view is loaded in requisition mode with the requisition and PO
                        ' numbers, district and year of the current requisition.
                        VAttachment.GetAttachmentData(frmViewFilesQuick.FormMode.Requisition, .ReqNumber, .PONumber, .District, .Year)
                    End With
                    VAttachment.ShowDialog()
                    VAttachment.Dispose()
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
