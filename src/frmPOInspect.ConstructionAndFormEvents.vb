Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases

Partial Public Class frmPOInspect
    Inherits System.Windows.Forms.Form

#Region "Private Fields"

    ' These are the custom columns, objects the other columns use are passed in
    Private WithEvents _StatusCol As System.Windows.Forms.DataGridViewComboBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
    Private WithEvents _AcctCol As TELTANORAccountClassColumn = New TELTANORAccountClassColumn
    Private WithEvents _AmountCol As TELTANORMoneyTextBoxColumn = New TELTANORMoneyTextBoxColumn
    Private WithEvents _CheckCol As System.Windows.Forms.DataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents _LookupCol As System.Windows.Forms.DataGridViewButtonColumn = New System.Windows.Forms.DataGridViewButtonColumn

    ' The middle form does need a dataset, but it is different from the others because it can pull the dropdown
    ' data from different databases based on the forms mode (create new vs. update current).
    Private _dsDropDownLists As DataSet = New DataSet("DropDownList")
    ''' <summary>
    ''' These initializers run in declaration order, so _dsDropDownLists must be declared above
    ''' them. Both tables belong to that one dataset.
    ''' </summary>
    Private _dtPOStatus As DataTable = _dsDropDownLists.Tables.Add("POStatus")
    Private _dtApprovalStatus As DataTable = _dsDropDownLists.Tables.Add("ApprovalStatus")

    ' These are the local database objects that contain everything for the current PO
    Dim _Vendor As GLDSYS.VENDOR = New GLDSYS.VENDOR("Initialize")
    Dim _ShipAddress As GLDSYS.D_SHIP_ADDRESS = New GLDSYS.D_SHIP_ADDRESS("Initialize")

    ' Keep the different tabs of the form hidden until the form load is complete
    Private _tabReqDisplayed As Boolean = True
    Private _tabAlternateDisplayed As Boolean = True
    Private _tabVendorDisplayed As Boolean = True
    Private _tabRemitDisplayed As Boolean = True

    Private _USERSEC_APYPMT As UserSecurityManager.USERSEC_APYPMT 'APYPMT = Pay Voucher Access
    Private _USERSEC_GLNOTEPO As UserSecurityManager.USERSEC_GLNOTEPO 'GLNOTEPO = Purchase Order Notes
    Private _USERSEC_GLNOTERQ As UserSecurityManager.USERSEC_GLNOTERQ 'GLNOTERQ = Requisition Notes
    Private _USERSEC_GLNOTEPM As UserSecurityManager.USERSEC_GLNOTEPM 'GLNOTEPM = Payment Requests Form Notes
    Private _USERSEC_GUIPURCH As UserSecurityManager.USERSEC_GUIPURCH 'GUIPURCH = GUI Purchasing Access
    Private _USERSEC_PXENCM As UserSecurityManager.USERSEC_PXENCM 'PXENCM = Pre-Encumberance Access

    ' Additional addresses of the current vendor

    ' Status variable for whether this PO is vendor-hidden and set read-only
    Private _booNoVendor As Boolean = False
    ' Status variable for whether this PO is vendor-hidden and if you can turn on vendor-review
    Private _booNoAddAddress As Boolean = False

    ' Flag to tell whether the budget checking object has been initialized correctly - if not, the budget check
    ' process will be unable to do its job, and we need to kick out of the form and return.
    Private _booBugetCheckingInit As Boolean = False
    ' Flag to tell whether an account has been changed - so I don't do budget checks on every revolution of the clock
    Private _booAccountChange As Boolean = False
    ' Flag to tell whether an amount has been changed - so I don't do budget checks on every revolution of the clock
    Private _booAmountChange As Boolean = False
    Private _booOverrideMode As Boolean = False
    ''' <summary>
    ''' The two-space default matches the blank Funds Verification Status written into a new grid
    ''' row.
    ''' </summary>
    Private _FundsVerificationStatus As String = "  "

    Private _frmViewFilesQuick As New frmViewFilesQuick()
    Private _booAutoNumbered As Boolean = False

#End Region

#Region "Public Fields"
    Dim _VendorFieldValue As String = ""

    ' Sentinel value to watch for form data changes
    Private _booDirty As Boolean = False
    Private _booPONotesExist As Boolean = False
    Private _booPMNotesExist As Boolean = False
    Private _booRQNotesExist As Boolean = False

    Private _booLoadingNewPO As Boolean = False

    ' Session reference for Quick-View of previous PO's in this form
    Private _booPOQuickViewHasData As Boolean = False
    ' Variable to track the index of the current Purchase Order record in the front list(in the scroll bar)
    Private _RecordPointer As Integer = 0

    ' The namespace object used to handle all the database calls
    Public CurrentPO As New PurchaseOrder()
    Private internalAcctControl As New TELTANORAccountClass()
    Private _PostSoft As Boolean = False
    'Field for Budget Check Flag
    Private _BudCheckFlag As String = ""

    ' Global Flags to say whether the save process has started or not
    Private saveStarted As Boolean = False
    Private P_PDFData As New GlobalServerCalls.PDFData()
    Private C_PDFData As New GlobalServerCalls.PDFData()
    Private gettingPDF As Boolean = False

    Private _ErrorOnPseduoCode As Boolean = False

    Private _POCopyData As New GlobalServerCalls.POCOPYData()
    Private _POUNCopyData As New GlobalServerCalls.POUNCOPYData()
    Private _CanCopyPO As Boolean = False
    Private _CanUNCopyPO As Boolean = False

#End Region

#Region "Constructors"
    Sub New(ByVal mode As TELTANOREnumerations.DATA_FORM_MODE)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Change the style of the date pickers at the top of the form
        Call ChangeDatePickerStyle(Me, TELTANOREnumerations.TELTANORDatePickerStyle.NewControl)
        Call ClearDates(Me)

        ' Initialize the form mode variables (edit existing PO, or create a new PO)
        Me.Mode = mode

        _USERSEC_APYPMT.Initialize()
        _USERSEC_GLNOTEPO.Initialize()
        _USERSEC_GLNOTERQ.Initialize()
        _USERSEC_GLNOTEPM.Initialize()
        _USERSEC_GUIPURCH.Initialize()
        _USERSEC_PXENCM.Initialize()

        ' Have to figure out if there are any context-dependant menu items that should be disabled due to 
        ' PO Status of Soft Post or Hard Post.
        DeterminePostSoftHard()

    End Sub
#End Region

#Region "Form Level Events"
    ''' <summary>
    ''' Any key press also clears the status text.
    ''' </summary>
    Private Sub frmPOInspect_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        DisplayStatus("")
    End Sub

    ''' <summary>
    ''' This handles MouseMove, so any pointer movement over the form clears the status text, not
    ''' just a click.
    ''' </summary>
    Private Sub frmPOInspect_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        DisplayStatus("")
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lnkAttachments.Text = ""
        CloseProgress()

        LoadSettings()

        ' Make sure the forms toolbars, main menu, status bar and the grid control icons and tooltips are initialized
        SetupToolbar()
        SetupMenuIcons()
        setUpStatusStrips()

        ' The trailing backslash lets file names be appended directly to this path.
        grdMain.FileSaveLocation = TELTANORPathDataQCCUser & "\temp\"

        LoadDropDowns()

        lblconflict.Visible = False

        'Make sure to wire up QuickView to any events
        AddHandler _frmViewFilesQuick.RecordsChanged, AddressOf QuickViewRecordsChanged
    End Sub

    Private Sub frmPOInspect_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Setup the cell types for the custom controls 
        FormatMainGrid()

        InitializeBudgetCheck()
        ' Budget checking has to be ready before any PO is created or fetched. Nothing below this
        ' point runs when it fails.
        If _booBugetCheckingInit = False Then
            MsgBox("Budget Checking could not be initialized, exiting.", MsgBoxStyle.OkOnly, "Purchase Order Encumbering")
            ' The dirty flag is cleared before Close so FormClosing does not offer to save a PO
            ' that never finished loading.
            _booDirty = False
            Me.Close()
            Exit Sub
        End If

        ' If new PO then call edit purch type proc to set default values based on requis
        If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_MODE Then
            GetEditPOType()

            ' Set a default date
            SetDateControl(dtpPODate, GetDefaultDate())

            ' A new PO starts with exactly one address choice, "00", and it is selected.
            cboAddressNum.Clear()

            ' Code changed to populate cboAddressNum with zeros
            cboAddressNum.AddItem("00", "00")
            cboAddressNum.Text = ("00")

            ' Code added - 6/3/02
            GetAutoNumber()
            ' User had set automatic purchase order numbering
            If _booAutoNumbered Then
                txtPONumber.Text = "*New*"
            End If

            ' Turn the dirty bit off - Required because the focus events not being set the same way by xbasic
            _booDirty = False
            Call EnableDisableFields()
        Else
            GetPurchaseOrder()
        End If

        ' If new PO then initialize grd.rows values
        If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_MODE Then
            Dim lngRows As Integer

            lngRows = grdMain.RowCount
            ' Line Item Number
            grdMain.SetCellValue(0, 0, "1.")
            ' Item Category
            grdMain.SetCellValue(1, 0, "L")
            ' Chk Cancel if Type 2
            grdMain.SetCellValue(5, 0, False)
            ' Change Order
            grdMain.SetCellValue(6, 0, "  ")
            ' Funds Verification Status
            grdMain.SetCellValue(7, 0, "  ")

            ' The flag is cleared again so the default grid values do not trigger the
            ' unsaved-changes prompt.
            _booDirty = False
        End If

    End Sub

    Private Sub frmPOInspect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Save any possible changes if any have been made
        If _booDirty Then
            Dim dlgResult As DialogResult = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If dlgResult = DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf dlgResult = DialogResult.Yes Then
                SaveData(False)

                ' If failed add then keep the form open
                If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_MODE Then
                    If CurrentPO.AddSuccessful = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                ' Code added - 4/26/2005
                ' If failed update then keep the form open
                If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.FORM_UPDATE_MODE Then
                    If Not CurrentPO.UpdateSuccessful Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

            End If
        End If

        ' Settings are saved whenever the close goes ahead, including when nothing was dirty or
        ' the user chose No.
        SaveSettings()

    End Sub

    Private Sub mnuPOUnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPOUnCopy.Click
        ' The wait cursor doubles as a re-entrancy guard, so a second click while this runs does
        ' nothing. Finally always puts the cursor back, even after an exception, so the guard
        ' cannot stay stuck.
        If Me.Cursor = System.Windows.Forms.Cursors.WaitCursor Then Exit Sub

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            DisplayStatus("Loading Requisition...")

            Dim theRequisition As New Requisition() ' NOTE: this is a special initialization of the REQUIS record to empty keys (we will assign them in the next line)
            ' Un-copy stays in the PO's own year and uses the PO's requisition number. The year is
            ' padded to two digits, so "5" becomes "05". The fixed "000000" is passed as the last
            ' key part.
            theRequisition.RequisitionRecord(CurrentPO.District, CInt(CurrentPO.Year).ToString.PadLeft(2, "0"), CurrentPO.ReqNumber, "000000")

            ' Since this is called from within a top level form, set the global flag to FALSE so the tabs will not refresh
            booUpdateOnReturn = False

            ' Load the form as a top level object so the user can modify it, and save it if possible
            Dim frm As New frmPOCopy(theRequisition, mnuPOUnCopy.Text, _POUNCopyData)
            Try
                ' Exceptions from the dialog are swallowed here. The status is still cleared and
                ' the reload check still runs afterwards.
                frm.ShowDialog(Me)
            Catch ex As Exception
                ' Most likely the form was closed before it could finish loading - no action needed then, just eat the exception (ex)
                Exit Try
            End Try
            DisplayStatus("")

            ' If a save sin the z00m form was successful then reload the tabs from the server
            If booUpdateOnReturn Then
                ' Do the ridgid reload of all the forms data
                Me.Enabled = False ' Prevent the user from trying to add or delete anything from the table during the update function
                DisplayStatus("Reloading Purchase Order...")
                setUpStatusStrips()
                GetPurchaseOrder()

                Me.Enabled = True ' RE-Allow the page to be moved (one line-item to another)
                DisplayStatus("PO/Req successfully removed synchronization.")
            End If

            Exit Sub
        Catch exp As System.Exception
            ' Blow outta here
            Exit Sub
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub


    Private Sub mnuPOCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPOCopy.Click
        If Me.Cursor = System.Windows.Forms.Cursors.WaitCursor Then Exit Sub

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            DisplayStatus("Loading Requisition...")

            Dim theRequisition As New Requisition() ' NOTE: this is a special initialization of the REQUIS record to empty keys (we will assign them in the next line)
            ' Copy looks up the requisition in the year before the PO's year, using the number
            ' held in _POCopyData rather than the PO's own requisition number. For example, Year
            ' "05" becomes 4, then "04". A non-numeric Year throws here, and the outer Catch
            ' leaves quietly.
            theRequisition.RequisitionRecord(CurrentPO.District, (CInt(CurrentPO.Year) - 1).ToString.PadLeft(2, "0"), _POCopyData.ReturnedReqNumber, "000000")

            ' Since this is called from within a top level form, set the global flag to FALSE so the tabs will not refresh
            booUpdateOnReturn = False

            ' Load the form as a top level object so the user can modify it, and save it if possible
            Dim frm As New frmPOCopy(theRequisition, mnuPOCopy.Text, _POCopyData)
            Try
                frm.ShowDialog(Me)
            Catch ex As Exception
                ' Most likely the form was closed before it could finish loading - no action needed then, just eat the exception (ex)
                Exit Try
            End Try

            DisplayStatus("")

            ' If a save sin the z00m form was successful then reload the tabs from the server
            If booUpdateOnReturn Then
                ' Do the ridgid reload of all the forms data
                Me.Enabled = False ' Prevent the user from trying to add or delete anything from the table during the update function
                ' After a successful copy, the open PO is reloaded from the server so it reflects
                ' the resynced requisition.
                DisplayStatus("Reloading Purchase Order...")
                setUpStatusStrips()
                GetPurchaseOrder()

                Me.Enabled = True ' RE-Allow the page to be moved (one line-item to another)
                DisplayStatus("PO/Req Successfully resynced.")
            End If

            Exit Sub
        Catch exp As System.Exception
            ' Blow outta here
            Exit Sub
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub mnuMassSynch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMassSynch.Click
        If Me.Cursor = System.Windows.Forms.Cursors.WaitCursor Then Exit Sub

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Since this is called from within a top level form, set the global flag to FALSE so the tabs will not refresh
            booUpdateOnReturn = False

            ' Load the form as a top level object so the user can modify it, and save it if possible
            Dim frm As New frmPOMassSync()
            Try
                frm.ShowDialog(Me)
            Catch ex As Exception
                ' Most likely the form was closed before it could finish loading - no action needed then, just eat the exception (ex)
                Exit Try
            End Try

            ' If a save sin the z00m form was successful then reload the tabs from the server
            If booUpdateOnReturn Then
                ' Do the ridgid reload of all the forms data
                Me.Enabled = False ' Prevent the user from trying to add or delete anything from the table during the update function
                ' Mass sync takes no PO or requisition. The current PO is still reloaded if the
                ' dialog reports a save.
                DisplayStatus("Reloading Purchase Order...")
                setUpStatusStrips()
                GetPurchaseOrder()

                Me.Enabled = True ' RE-Allow the page to be moved (one line-item to another)
                DisplayStatus("PO/Req Successfully resynced.")
            End If
            Exit Sub
        Catch exp As System.Exception
            ' Blow outta here
            Exit Sub
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub


#End Region

#Region "Vendor ID stuff for addtl addresses"

    Friend Property CurrVendorAddtlAddresses() As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get
        Set(ByVal value As Dictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = value
        End Set
    End Property

    Private Function VendorHasAddtlAddresses() As Boolean
        ' Both Nothing and an empty dictionary count as having no additional addresses.
        If CurrVendorAddtlAddresses IsNot Nothing AndAlso Me.CurrVendorAddtlAddresses.Count > 0 Then
            Return True
        End If

        Return False
    End Function

#End Region


    Public Property Mode As TELTANOREnumerations.DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal value As TELTANOREnumerations.DATA_FORM_MODE)
            ' Every mode change refreshes the status strips and field states. It also forgets the
            ' last quick-view PO and requisition numbers.
            _Mode = value
            setUpStatusStrips()

            Call EnableDisableFields()
            _LastPOQuickViewPONum = ""
            _LastPOQuickViewReqNum = ""
        End Set
    End Property

    Public ReadOnly Property PODistrict() As String
        Get
            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_MODE Then
                Return TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
            Else
                ' In update mode the form must be owned by a frmMain whose selected district is
                ' not Nothing. Otherwise the cast or the Trim call throws.
                Dim TempStr1 As String = DirectCast(Me.Owner, frmMain).POSelectedDist
                ' A blank selection falls back to the user's district. Anything else is
                ' left-padded to two characters, so "5" becomes "05", while longer values are
                ' returned unchanged.
                If TempStr1.Trim = "" Then
                    Return TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
                Else
                    Return TempStr1.PadLeft(2, "0")
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property POYear() As String
        Get
            If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.FORM_ADD_MODE Then
                Return TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
            Else
                ' This follows the same rules as PODistrict: it needs a frmMain owner, a blank
                ' selection falls back to the user's year, and "9" becomes "09".
                Dim TempStr1 As String = DirectCast(Me.Owner, frmMain).POSelectedFY
                If TempStr1.Trim = "" Then
                    Return TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
                Else
                    Return TempStr1.PadLeft(2, "0")
                End If
            End If
        End Get
    End Property

End Class
