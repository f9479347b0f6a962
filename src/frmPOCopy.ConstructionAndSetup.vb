Option Explicit On

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports ZalvaLio.GlobalServerCalls

''' <summary>
''' Opened from frmPOInspect's "PO/Req Xyr Synchronize" (POCOPY: link a PO that has no requisition
''' to the prior year's requisition) and "Remove Synchronization" (POUNCOPY: drop that link). It
''' shows the requisition and the PO's account lines read-only; Save sends the copy or uncopy in
''' Update mode (04/21 or 04/22) and sets booUpdateOnReturn so the caller reloads the PO.
''' </summary>
Partial Public Class frmPOCopy
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Matches UpdateVendorNumber, so BeginInvoke can call it with the vendor and address numbers
    ''' found by the background worker.
    ''' </summary>
    Private Delegate Sub UpdateVendorTextDelegate(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)

#Region "Constructors and form events"
    ''' <summary>
    ''' Synchronize mode. The copy data is kept for SaveData and the status panel. The mode is set
    ''' before InitializeForm because Load reads it for the security check.
    ''' </summary>
    Public Sub New(ByRef PassRequisition As Requisition, ByVal ScreenTitle As String, ByVal PassPOCopyData As POCOPYData)
        MyBase.New()
        InitializeComponent()
        _CallingMode = CallingMode.POCOPY
        _POCopyData = PassPOCopyData
        InitializeForm(PassRequisition, ScreenTitle)
    End Sub

    ''' <summary>
    ''' Remove-synchronization mode: the same setup, keeping the uncopy data instead. The other data
    ''' field is left unset, and every reader of these fields checks _CallingMode first.
    ''' </summary>
    Public Sub New(ByRef PassRequisition As Requisition, ByVal ScreenTitle As String, ByVal PassPOUNCopyData As POUNCOPYData)
        MyBase.New()
        InitializeComponent()
        _CallingMode = CallingMode.POUNCOPY
        _POUNCopyData = PassPOUNCopyData
        InitializeForm(PassRequisition, ScreenTitle)
    End Sub

    ''' <summary>
    ''' The part both constructors share: the requisition, the title, the drop-down tables and the
    ''' security the later events read.
    ''' </summary>
    Private Sub InitializeForm(ByVal PassRequisition As Requisition, ByVal ScreenTitle As String)
        ' All date pickers get one style and start empty, before any data is displayed.
        ChangeDatePickerStyle(Me, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.UltraMonthCalendarDropDown)
        ClearDates(Me)

        ' The requisition the form shows. The status panel reads its year, number and vendor, and
        ' SaveData sends its number.
        CurrentReq = PassRequisition
        _ScreenTitle = ScreenTitle
        ' The form never edits data, so it stays in inspect mode. setUpStatusStrips passes this
        ' mode on.
        _Mode = DATA_FORM_MODE.INSPECT_MODE

        ' All six tables share one DataSet, and LoadDropDowns fills them.
        _dsDropDownLists = New DataSet("DropDownList")
        _dtConfirmMsg = _dsDropDownLists.Tables.Add("ConfirmMsg")
        _dtReleased = _dsDropDownLists.Tables.Add("Released")
        _dtShippingAddress = _dsDropDownLists.Tables.Add("ShipAddress")
        _dtCommodity = _dsDropDownLists.Tables.Add("Commodity")
        _dtRouting = _dsDropDownLists.Tables.Add("Routing")
        _dtSite = _dsDropDownLists.Tables.Add("Site")

        ' An empty vendor until a vendor lookup replaces it. The status panel reads its Name.
        _Vendor = New VENDOR("Initialize")
        internalAcctControl = New TELTANORAccountClass
        _VendorFieldValue = ""
        ' "N" shows the PO type as text. GetEditPOType changes it to "Y" when a type is required.
        _EditPOType = "N"

        ' Each security structure is reset here. The events after Load read their flags.
        _USERSEC_GUIPURCH.Initialize()
        _USERSEC_PXENCM.Initialize()
        _USERSEC_PXENCD.Initialize()
        _USERSEC_POXMISC.Initialize()
        _USERSEC_PXSITE.Initialize()
    End Sub

    Private Sub frmPOCopy_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        DisplayStatus("")
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Closes any progress window left open by the caller.
        CloseProgress()

        ' Closes at once when the user may not synchronize (or unsynchronize) POs.
        If (_CallingMode = CallingMode.POCOPY AndAlso Not UserSecurityManager.USERSEC_POCOPY.CanAccessCopy) OrElse
           (_CallingMode = CallingMode.POUNCOPY AndAlso Not UserSecurityManager.USERSEC_POCOPY.CanAccessUnCopy) Then
            ' The form closes during Load. Return stops the rest of Load from sending server
            ' requests for a form that is going away.
            MsgBox("PO/Req synchronization is not enabled in POCOPY security.", MsgBoxStyle.OkOnly, _ScreenTitle)
            Me.Close()
            Return
        End If

        ' 948 by 832 is the default size when no saved size is found.
        SaveCustomSettings.LoadFormSettings(Me, 948, 832, "")
        SetupToolbar()
        SetupMenuIcons()
        setUpStatusStrips()
        ' Must come before LoadDropDowns and the field states. SendRequest returns only after the
        ' reply, so the security flags read afterwards reflect it.
        GetEditPOType()
        ' Blocks until every list is filled, because each server request and each background-table
        ' wait loops inside.
        LoadDropDowns()
        FormatMainGrid()
    End Sub

    Private Sub frmPOCopy_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' DisplayData runs after Load has filled the lists its values are matched against.
        lblMiscDate.Text = _USERSEC_POXMISC.MiscDateLabel & ":"
        lblMisc.Text = _USERSEC_POXMISC.MiscFieldLabel & ":"
        DisplayData()
    End Sub

    Private Sub frmPOCopy_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' _IsDirty is set by the change handlers. The prompt offers Cancel (stay), Yes (save) and
        ' No (close without saving).
        If _IsDirty Then
            Dim r As DialogResult = MessageBox.Show("You have unsaved changes on this item. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If r = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf r = Windows.Forms.DialogResult.Yes Then
                ' SaveData(False) sends the synchronization or its removal. Only on success does
                ' it set booUpdateOnReturn.
                SaveData(False)
                ' A failed save keeps the form open, with the message SaveData showed.
                If Not booUpdateOnReturn Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' Size, position and grid layout are saved on every close that is not cancelled.
        SaveCustomSettings.SaveFormSettings(Me, "")
        SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmPOCopyGrid")
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' Sends the synchronization (04/21) or its removal (04/22) in Update mode. On success the
    ''' caller is told to reload and the form closes.
    ''' </summary>
    Private Sub SaveData(ByVal booSaveAndReturn As Boolean)
        ' A site-blocked user gets a message and no request is sent.
        If _booREQBlockedBySite Then
            MsgBox("You are not authorized to update Requisitions from this site.", MsgBoxStyle.OkOnly, _ScreenTitle)
            Exit Sub
        End If

        Dim booSuccess As Boolean = False
        Dim strError As String = ""
        DisplayStatus("Updating..")
        ' The mode picks which data structure and which server call are used. Both report their
        ' error text in DBError.
        If _CallingMode = CallingMode.POCOPY Then
            _POCopyData.CallingMode = POCOPYData.CopyMode.Update
            ' The requisition shown is the one the PO gets linked to.
            _POCopyData.CallingReqNumber = CurrentReq.ReqNumber
            ' True when the server accepted the link. Otherwise DBError holds the reason.
            booSuccess = CanCopyPO(_POCopyData)
            strError = _POCopyData.DBError
        Else
            _POUNCopyData.CallingMode = POUNCOPYData.CopyMode.Update
            booSuccess = CanUnCopyPO(_POUNCopyData)
            strError = _POUNCopyData.DBError
        End If

        If booSuccess Then
            ' The caller reads this after the form closes, to know whether to reload the PO.
            booUpdateOnReturn = True
            DisplayStatus("Update successful.")
            ' Cleared before Close, so FormClosing does not ask to save again.
            _IsDirty = False
            Me.Close()
        Else
            ' On failure the form stays open and shows the server's message.
            DisplayStatus("Update failed.")
            MsgBox(strError, MsgBoxStyle.OkOnly, _ScreenTitle)
        End If
    End Sub
#End Region

#Region "Field states and status"
    ''' <summary>
    ''' Everything on the form is shown read-only: only the synchronization itself is saved. The
    ''' browse buttons are on where there is something to browse.
    ''' </summary>
    Private Sub EnableDisableFields()
        ' A failure stops the remaining updates silently. What was already set stays as it is.
        Try
            ' The discount fields are hidden for the "MPE" server data type.
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
                lblDiscount.Visible = False
                lblPercent.Visible = False
                txtDiscount.Visible = False
            Else
                lblDiscount.Visible = True
                lblPercent.Visible = True
                txtDiscount.Visible = True
            End If

            ' Remote entry users do not see the released flag.
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                cboReleased.Visible = False
                lblReleased.Visible = False
            Else
                cboReleased.Visible = True
                lblReleased.Visible = True
            End If

            ' The routing fields are shown only when routing is enabled.
            If booRoutingEnabled Then
                cboRouting.Visible = True
                lblRouting.Visible = True
            Else
                cboRouting.Visible = False
                lblRouting.Visible = False
            End If

            ' The new requisition number only applies to a synchronization.
            lblNewReq.Visible = (_CallingMode = CallingMode.POCOPY)
            txtNewReqNum.Visible = (_CallingMode = CallingMode.POCOPY)

            ' Save is off for a site-blocked user, and SaveData refuses as well.
            mnuSave.Enabled = Not _booREQBlockedBySite
            tsbSave.Enabled = Not _booREQBlockedBySite

            ' The group is made read-only first, then each field is set non-editable one by one.
            SetGroupToReadOnly(grpMain)
            txtPONumber.Editable = False
            txtPONumber.TabStop = False
            txtNewReqNum.Editable = False
            txtControl.Editable = False
            txtReqNum.Editable = False
            dtpRemoteDate.Editable = False
            cboConfirm.Editable = False
            txtDescription.Editable = False
            cboPOType.Editable = False
            txtPOType.Editable = False
            cboShipLoc.Editable = False
            txtShipping.Editable = False
            txtSubmittedBy.Editable = False
            txtTax.Editable = False
            txtDiscount.Editable = False
            txtShipPercent.Editable = False
            cboReleased.Editable = False
            cboSite.Editable = False
            txtSite.Editable = False
            txtStores.Editable = False
            txtWarehouse.Editable = False
            cboBuyer.Editable = False
            txtBuyer.Editable = False
            dtpDelDate.Editable = False
            dtpMiscDate.Editable = False
            txtTerms.Editable = False
            txtFOB.Editable = False
            txtMisc.Editable = False
            txtRoom.Editable = False
            txtProg.Editable = False
            cboCommodity.Editable = False
            cboRouting.Editable = False
            cboBeg1.Editable = False
            cboBeg2.Editable = False
            cboBeg3.Editable = False
            cboBeg4.Editable = False
            cboBeg5.Editable = False
            cboEnd1.Editable = False
            cboEnd2.Editable = False
            cboEnd3.Editable = False
            cboEnd4.Editable = False
            cboEnd5.Editable = False
            txtVendor.Editable = False
            ' The vendor cannot be changed here, so lookup is off.
            btnVendorLookup.Enabled = False
            cboAddressNum.Editable = False

            ' "Y" shows the PO type list. Any other value shows the plain text box.
            If _EditPOType = "Y" Then
                txtPOType.Visible = False
                cboPOType.Visible = True
            Else
                txtPOType.Visible = True
                cboPOType.Visible = False
            End If

            ' A required buyer code shows the list. Otherwise the text box is shown.
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                cboBuyer.Visible = True
                txtBuyer.Visible = False
            Else
                cboBuyer.Visible = False
                txtBuyer.Visible = True
            End If

            ' Browsing shows what is on file without changing the requisition.
            Dim booAddresses As Boolean = VendorHasAddtlAddresses()
            tsFirstAdd.Enabled = booAddresses
            tsPrevAdd.Enabled = booAddresses
            tsNextAdd.Enabled = booAddresses
            tsLastAdd.Enabled = booAddresses
            ' The return buttons are always off, so nothing browsed is put back into the
            ' requisition's fields.
            tsReturnAdd.Enabled = False

            Dim booShip As Boolean = Not IsNothing(_browseShipLocation)
            tsFirstShip.Enabled = booShip
            tsPrevShip.Enabled = booShip
            tsNextShip.Enabled = booShip
            tsLastShip.Enabled = booShip
            tsReturnShip.Enabled = False

            ' Both message browsers depend on the same _browseMessages array.
            Dim booMessages As Boolean = Not IsNothing(_browseMessages)
            tsFirstBeg.Enabled = booMessages
            tsPrevBeg.Enabled = booMessages
            tsNextBeg.Enabled = booMessages
            tsLastBeg.Enabled = booMessages
            tsFirstEnd.Enabled = booMessages
            tsPrevEnd.Enabled = booMessages
            tsNextEnd.Enabled = booMessages
            tsLastEnd.Enabled = booMessages
            ' The slot buttons are off, so a browsed message cannot be copied into a slot.
            tsBeg1.Enabled = False
            tsBeg2.Enabled = False
            tsBeg3.Enabled = False
            tsBeg4.Enabled = False
            tsBeg5.Enabled = False
            tsEnd1.Enabled = False
            tsEnd2.Enabled = False
            tsEnd3.Enabled = False
            tsEnd4.Enabled = False
            tsEnd5.Enabled = False

            tslCancelled.Visible = False
            tslAudit.Visible = True

            ' The captions are reset, then starred when any slot holds a message.
            tabBegin.Text = "Beg Message"
            tabEnd.Text = "End Message"
            Try
                ' Or evaluates all five values. One slot with no selected value throws, and the
                ' catch keeps the plain caption.
                If cboBeg1.SelectedValue.ToString.Trim <> "" Or _
                cboBeg2.SelectedValue.ToString.Trim <> "" Or _
                cboBeg3.SelectedValue.ToString.Trim <> "" Or _
                cboBeg4.SelectedValue.ToString.Trim <> "" Or _
                cboBeg5.SelectedValue.ToString.Trim <> "" Then
                    tabBegin.Text = "Beg Message*"
                End If
            Catch exc As Exception
            End Try
            Try
                If cboEnd1.SelectedValue.ToString.Trim <> "" Or _
                cboEnd2.SelectedValue.ToString.Trim <> "" Or _
                cboEnd3.SelectedValue.ToString.Trim <> "" Or _
                cboEnd4.SelectedValue.ToString.Trim <> "" Or _
                cboEnd5.SelectedValue.ToString.Trim <> "" Then
                    tabEnd.Text = "End Message*"
                End If
            Catch exc As Exception
            End Try
        Catch exc As Exception
        End Try
    End Sub

    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, 0, _Mode)
        _tslEmployee = _SSManager.MessagePanel
        ' The message panel is drawn by PaintMessagePanel instead of showing plain text.
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel
        Me.ssStatus.BringToFront()
    End Sub

    ''' <summary>
    ''' Draws the FY, requisition, PO and vendor side by side on a light blue panel, then re-applies
    ''' the caption and the menu and toolbar order. It runs on every repaint of the panel.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim myBrush As New SolidBrush(Color.LightBlue)
        Dim myBrush2 As New SolidBrush(Color.Black)
        Dim R As Rectangle

        Dim strFY As String = ""
        Dim strPONum As String = ""
        Dim strReqNum As String = ""
        Dim strVendor As String = ""
        ' A failure leaves the remaining labels empty. Labels built before the failure are still
        ' drawn.
        Try
            strFY = "FY: " & CurrentReq.Year
            strReqNum = "RQ: " & CurrentReq.ReqNumber
            ' The PO number comes from whichever data structure the mode uses.
            If _CallingMode = CallingMode.POCOPY Then
                strPONum = "PO: " & _POCopyData.PONumber
            Else
                strPONum = "PO: " & _POUNCopyData.PONumber
            End If
            strVendor = "VE: " & CurrentReq.Vendor & "/" & CurrentReq.VendorAddrNumber & "  " & _Vendor.Name
        Catch ex As Exception
        End Try

        With _tslEmployee
            e.Graphics.FillRectangle(myBrush, .ContentRectangle)
            R = .ContentRectangle
            Dim sizeFY As SizeF = e.Graphics.MeasureString(strFY, .Font)
            Dim sizeReq As SizeF = e.Graphics.MeasureString(strReqNum, .Font)
            Dim sizePO As SizeF = e.Graphics.MeasureString(strPONum, .Font)
            Dim sizeVen As SizeF = e.Graphics.MeasureString(strVendor, .Font)
            ' Texts start 5 px from the left, and each next one starts 4 px after the previous
            ' one's measured width. Widths of 40 and 60 place the third text at 5+40+4+60+4 = 113.
            Dim xpos As Single = 5.0F
            ' Each text is centred vertically: a 22 px panel and 14 px text give y = 4.
            e.Graphics.DrawString(strFY, .Font, myBrush2, xpos, (R.Height - sizeFY.Height) / 2)
            xpos += sizeFY.Width + 4.0F
            e.Graphics.DrawString(strReqNum, .Font, myBrush2, xpos, (R.Height - sizeReq.Height) / 2)
            xpos += sizeReq.Width + 4.0F
            e.Graphics.DrawString(strPONum, .Font, myBrush2, xpos, (R.Height - sizePO.Height) / 2)
            xpos += sizePO.Width + 4.0F
            e.Graphics.DrawString(strVendor, .Font, myBrush2, xpos, (R.Height - sizeVen.Height) / 2)
        End With
        ' The brushes are disposed after drawing.
        myBrush.Dispose()
        myBrush2.Dispose()
        ' Set again on each paint, so the caption and the z-order follow the current district and
        ' layout.
        SetupFormCaption(Me, _ScreenTitle, UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        Me.Controls.SetChildIndex(Me.mnuMain, 5)
        Me.Controls.SetChildIndex(Me.tsMain, 4)
    End Sub

    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' Sets the tooltip and icon of every toolbar button. The browse buttons of the address, ship
    ''' and message groups share the same icons.
    ''' </summary>
    Private Sub SetupToolbar()
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsFirstAdd.ToolTipText = "First Address"
        tsFirstAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextAdd.ToolTipText = "Next Address"
        tsNextAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevAdd.ToolTipText = "Previous Address"
        tsPrevAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastAdd.ToolTipText = "Last Address"
        tsLastAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsReturnAdd.ToolTipText = "Return Address"
        tsReturnAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

        tsFirstShip.ToolTipText = "First Location"
        tsFirstShip.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextShip.ToolTipText = "Next Location"
        tsNextShip.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevShip.ToolTipText = "Previous Location"
        tsPrevShip.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastShip.ToolTipText = "Last Location"
        tsLastShip.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsReturnShip.ToolTipText = "Return Location"
        tsReturnShip.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

        btnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap

        tsFirstBeg.ToolTipText = "First Message"
        tsFirstBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextBeg.ToolTipText = "Next Message"
        tsNextBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevBeg.ToolTipText = "Previous Message"
        tsPrevBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastBeg.ToolTipText = "Last Message"
        tsLastBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsBeg1.ToolTipText = "Return to 1"
        tsBeg1.Image = TELTANORGlobal.GetTELTANORIcon("icoONE24").ToBitmap
        tsBeg2.ToolTipText = "Return to 2"
        tsBeg2.Image = TELTANORGlobal.GetTELTANORIcon("icoTWO24").ToBitmap
        tsBeg3.ToolTipText = "Return to 3"
        tsBeg3.Image = TELTANORGlobal.GetTELTANORIcon("icoTHREE24").ToBitmap
        tsBeg4.ToolTipText = "Return to 4"
        tsBeg4.Image = TELTANORGlobal.GetTELTANORIcon("icoFOUR24").ToBitmap
        tsBeg5.ToolTipText = "Return to 5"
        tsBeg5.Image = TELTANORGlobal.GetTELTANORIcon("icoFIVE24").ToBitmap

        tsFirstEnd.ToolTipText = "First Message"
        tsFirstEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextEnd.ToolTipText = "Next Message"
        tsNextEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevEnd.ToolTipText = "Previous Message"
        tsPrevEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastEnd.ToolTipText = "Last Message"
        tsLastEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsEnd1.ToolTipText = "Return to 1"
        tsEnd1.Image = TELTANORGlobal.GetTELTANORIcon("icoONE24").ToBitmap
        tsEnd2.ToolTipText = "Return to 2"
        tsEnd2.Image = TELTANORGlobal.GetTELTANORIcon("icoTWO24").ToBitmap
        tsEnd3.ToolTipText = "Return to 3"
        tsEnd3.Image = TELTANORGlobal.GetTELTANORIcon("icoTHREE24").ToBitmap
        tsEnd4.ToolTipText = "Return to 4"
        tsEnd4.Image = TELTANORGlobal.GetTELTANORIcon("icoFOUR24").ToBitmap
        tsEnd5.ToolTipText = "Return to 5"
        tsEnd5.Image = TELTANORGlobal.GetTELTANORIcon("icoFIVE24").ToBitmap
    End Sub

    Private Sub SetupMenuIcons()
        ' The form icon and the menu icons match the toolbar's.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
    End Sub
#End Region

#Region "Vendor"
    ''' <summary>
    ''' The current vendor's additional addresses, keyed by string. VendorHasAddtlAddresses decides
    ''' from it whether the address browse buttons are on.
    ''' </summary>
    Friend Property CurrVendorAddtlAddresses() As Dictionary(Of String, VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get
        Set(ByVal value As Dictionary(Of String, VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = value
        End Set
    End Property

    ''' <summary>
    ''' False both when no dictionary is set and when it is empty.
    ''' </summary>
    Private Function VendorHasAddtlAddresses() As Boolean
        ' AndAlso means Count is never read when no dictionary is set.
        If Not CurrVendorAddtlAddresses Is Nothing AndAlso CurrVendorAddtlAddresses.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Runs off the UI thread and polls the vendor lookup every 100 ms until it returns a vendor.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' A failure inside the worker ends it silently.
        Try
            Dim VendorNumber As String = ""
            Dim VendorAddressNumber As String = ""
            ' The loop ends only once the lookup returns a non-blank vendor number. The address
            ' number is read in the same pass.
            Do While VendorNumber.Trim.Length <= 0
                VendorNumber = VendorLookupWrapper.VendorReturned
                VendorAddressNumber = VendorLookupWrapper.VendorAddressNumber
                ' Sleeps 100 ms between polls rather than spinning.
                Threading.Thread.Sleep(100)
            Loop
            UpdateVendor(VendorNumber, VendorAddressNumber)
        Catch ex As Exception
        End Try
    End Sub

    ' Marshals the chosen vendor back to the UI thread.
    Private Sub UpdateVendor(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)
        ' BeginInvoke queues the update on the UI thread and returns at once, so the controls are
        ' touched only on that thread.
        Me.BeginInvoke(New UpdateVendorTextDelegate(AddressOf UpdateVendorNumber), VendorNumber, VendorAddressNumber)
        Application.DoEvents()
    End Sub

    Private Sub UpdateVendorNumber(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)
        ' Cleared first, so a failure below leaves the vendor box empty.
        txtVendor.Clear()
        Try
            ' Characters 3 to 8 of the returned key are the vendor number.
            txtVendor.Text = Mid(VendorNumber, 3, 6)
            ' The addresses are reloaded, the additional addresses fetched and the returned
            ' address selected, in that order, after the number is set.
            VendorAddresses()
            GetAdditionalAddress()
            SelectVendorAddressNumber(VendorAddressNumber)
            ' The ship percent is cleared and refilled from the vendor, so a vendor without one
            ' leaves it blank.
            txtShipPercent.Text = ""
            If Not IsNothing(_Vendor.ShipPct) Then
                txtShipPercent.Text = _Vendor.ShipPct
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Browse ending messages"
    ''' <summary>
    ''' Shows the last message id of the browse list and its text.
    ''' </summary>
    Private Sub DisplayLastEndMessage()
        If _browseMessages Is Nothing Then Exit Sub

        Dim iMaxIndex As Integer = UBound(_browseMessages)
        txtEndID.Text = _browseMessages(iMaxIndex)

        ' Rows.Find looks up the table's primary key. An id with no row leaves the text box as it
        ' was.
        Dim dr As DataRow = _dtMessages.Rows.Find(txtEndID.Text)

        If Not dr Is Nothing Then txtEndText.Text = dr.Item("Text").ToString

        EnableDisableFields()
    End Sub

    Private Sub DisplayNextEndMessage()
        If _browseMessages Is Nothing Then Exit Sub

        ' Finds the shown id. An id not in the list counts as index 0, so Next then shows index 1.
        ' With {"A","B","C"} and "B" shown, "C" is shown; with "C" shown, nothing moves.
        Dim i As Integer = 0
        Dim iMaxIndex As Integer = UBound(_browseMessages)
        Dim iCurrentIndex As Integer = 0

        For i = 0 To iMaxIndex
            If _browseMessages(i) = txtEndID.Text Then
                iCurrentIndex = i
                Exit For
            End If
        Next

        If Not iCurrentIndex >= iMaxIndex Then
            txtEndID.Text = _browseMessages(iCurrentIndex + 1)

            Dim dr As DataRow = _dtMessages.Rows.Find(txtEndID.Text)

            If Not dr Is Nothing Then txtEndText.Text = dr.Item("Text").ToString
        End If
        EnableDisableFields()
    End Sub

    Private Sub DisplayPreviousEndMessage()
        If _browseMessages Is Nothing Then Exit Sub

        Dim i As Integer = 0
        Dim iMaxIndex As Integer = UBound(_browseMessages)
        ' The mirror of Next. At index 0, or when the shown id is not in the list, nothing moves.
        Dim iCurrentIndex As Integer = 0

        For i = 0 To iMaxIndex
            If _browseMessages(i) = txtEndID.Text Then
                iCurrentIndex = i
                Exit For
            End If
        Next

        If Not iCurrentIndex <= 0 Then
            txtEndID.Text = _browseMessages(iCurrentIndex - 1)

            Dim dr As DataRow = _dtMessages.Rows.Find(txtEndID.Text)

            If Not dr Is Nothing Then txtEndText.Text = dr.Item("Text").ToString
        End If
        EnableDisableFields()
    End Sub
#End Region

#Region "Drop-down lists"
    ''' <summary>
    ''' Fills every drop-down on the form. Each list's failure is caught on its own, so one empty
    ''' list does not stop the rest.
    ''' </summary>
    Private Sub LoadDropDowns()
        ' Joined with " ASC", a column name gives a sort such as "Display  ASC".
        Const FORMAT_SORT As String = "{0} {1}"
        Dim row As DataRow

        ' Released is a fixed Yes/No list, with Yes first.
        With _dtReleased
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            row = .NewRow
            row("Key") = "Y"
            row("Description") = "Yes"
            .Rows.Add(row)
            row = .NewRow
            row("Key") = "N"
            row("Description") = "No"
            .Rows.Add(row)
        End With
        With cboReleased
            .Clear()
            .DataSource = _dtReleased
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With

        ' Codes 00 to 03 are fixed, and security may allow more.
        With _dtConfirmMsg
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            Dim strKeys() As String = {"00", "01", "02", "03"}
            Dim strDescriptions() As String = {"0 - No confirmation message", "1 - Confirmation received", "2 - Confirmation of services", "3 - Confirmation by telephone"}
            For i As Integer = 0 To UBound(strKeys)
                row = .NewRow
                row("Key") = strKeys(i)
                row("Description") = strDescriptions(i)
                .Rows.Add(row)
            Next
            ' A maximum of 5 adds "04" and "05", each described as "n - Confirmation message".
            If _USERSEC_PXENCM.MaxConfrimMsgNum > 3 Then
                For iCount As Integer = 4 To _USERSEC_PXENCM.MaxConfrimMsgNum
                    row = .NewRow
                    row("Key") = iCount.ToString.PadLeft(2, "0"c)
                    row("Description") = iCount.ToString() & " - Confirmation message"
                    .Rows.Add(row)
                Next
            End If
        End With
        With cboConfirm
            .Clear()
            .DataSource = _dtConfirmMsg
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With

        ' The site table is built before it is sorted and bound.
        BuildDatatableForSite()
        Try
            _dtSite.DefaultView.Sort = String.Format(FORMAT_SORT, "Display", " ASC")
        Catch ex As Exception
        End Try
        With cboSite
            .Clear()
            .DataSource = _dtSite
            .ValueMember = "No"
            .DisplayMember = "Display"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With

        ' The buyer table is loaded in the background at start-up.
        While booM_Buyer_Master = False
            ' DoEvents keeps the UI responding while waiting. The loop does not end until the flag
            ' turns True.
            System.Windows.Forms.Application.DoEvents()
        End While
        Try
            ' Sorted by description before binding.
            _dtM_Buyer_Master.DefaultView.Sort = String.Format(FORMAT_SORT, "Description", " ASC")
        Catch ex As Exception
        End Try
        With cboBuyer
            .Clear()
            .DataSource = _dtM_Buyer_Master
            .ValueMember = "BuyBuyer"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With

        Try
            ' SendRequest waits for the reply, so the table is filled before the check for 0000.
            GetShippingLocations()
            ' A "no shipping location" row is offered unless location 0000 exists.
            If _dtShippingAddress.Rows.Find("0000") Is Nothing Then
                ' The added row is shown as "*No Shipping Location* (0000)" and sorts by ShipText1
                ' with the rest.
                row = _dtShippingAddress.NewRow()
                row("RefDist") = ""
                row("RefNo") = "0000"
                row("District") = ""
                row("ShipText1") = "*No Shipping Location*"
                row("ShipText2") = ""
                row("ShipText3") = ""
                row("ShipText4") = ""
                row("ShipText5") = ""
                row("ShipText6") = ""
                row("ShipText") = ""
                row("Display") = "*No Shipping Location* (0000)"
                _dtShippingAddress.Rows.Add(row)
            End If
            Try
                _dtShippingAddress.DefaultView.Sort = String.Format(FORMAT_SORT, "ShipText1", " ASC")
            Catch ex As Exception
            End Try
            ' The browse box shows the first address before the combo is bound.
            DisplayFirstShipAddress()
            With cboShipLoc
                .Clear()
                .DataSource = _dtShippingAddress
                .ValueMember = "RefNo"
                .DisplayMember = "Display"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try
            End With
        Catch ex As Exception
        End Try

        Try
            GetCommodityCodes()
            Try
                _dtCommodity.DefaultView.Sort = String.Format(FORMAT_SORT, "Name", " ASC")
            Catch ex As Exception
            End Try
            With cboCommodity
                .Clear()
                .DataSource = _dtCommodity
                .ValueMember = "Code"
                .DisplayMember = "Name"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try
            End With
        Catch ex As Exception
        End Try

        ' Called outside a Try because it catches its own failures.
        LoadRoutingGroups()

        Try
            ' A failure in the messages leaves the message boxes unbound, but the PO type list
            ' below is still filled.
            GetMessages()
            Try
                _dtMessages.DefaultView.Sort = String.Format(FORMAT_SORT, "MsgId", " ASC")
            Catch ex As Exception
            End Try
            DisplayFirstBegMessage()
            DisplayFirstEndMessage()

            ' Each message box gets its own copy of the table, so picking a message in one box
            ' does not move the others.
            Dim cboMessages() As TELTANORComboBox = {cboBeg1, cboBeg2, cboBeg3, cboBeg4, cboBeg5, cboEnd1, cboEnd2, cboEnd3, cboEnd4, cboEnd5}
            For Each cboMessage As TELTANORComboBox In cboMessages
                With cboMessage
                    .Clear()
                    .DataSource = _dtMessages.Copy
                    .ValueMember = "MsgId"
                    .DisplayMember = "MsgId"
                    Try
                        .SelectedIndex = 0
                    Catch ex As Exception
                    End Try
                End With
            Next
        Catch ex As Exception
        End Try

        ' The PO type table is loaded in the background at start-up.
        While booM_PO_Type = False
            ' The same wait as for the buyer table.
            System.Windows.Forms.Application.DoEvents()
        End While
        Try
            _dtM_PO_Type.DefaultView.Sort = String.Format(FORMAT_SORT, "Description", " ASC")
        Catch ex As Exception
        End Try
        With cboPOType
            .Clear()
            .DataSource = _dtM_PO_Type
            .ValueMember = "PotType"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Binds the routing groups when routing is enabled; always returns "".
    ''' </summary>
    Private Function LoadRoutingGroups() As String
        Try
            ' Nothing is requested or bound when routing is off, and the combo stays hidden by
            ' EnableDisableFields.
            If booRoutingEnabled Then
                GetRoutingGroups()
                Try
                    ' Sorted by group name before binding.
                    _dtRouting.DefaultView.Sort = "Group  ASC"
                Catch ex As Exception
                End Try
                With cboRouting
                    .DataSource = _dtRouting
                    .ValueMember = "Group"
                    .DisplayMember = "Group"
                    Try
                        .SelectedIndex = 0
                    Catch ex As Exception
                    End Try
                End With
            End If
        Catch ex As Exception
        End Try
        ' Cleared either way, so the next display does not ask for a reload again.
        _booNeedToReloadRouting = False
        Return ""
    End Function
#End Region

#Region "Server requests"
    ' Each request below waits for the shared _IsProcessing flag, registers ProcessDatabaseReturn
    ' and HandleTimeout on EntryPoint._SCB, sends and then waits until the reply handler (frmPOCopy.ServerReplies.vb)
    ' or the timeout clears the flag again.

    ''' <summary>
    ''' 50/21: the vendor record; key district in 1-2, vendor in 3-8. The result is left in _Vendor
    ''' and _booNoVendor.
    ''' </summary>
    Protected Friend Function VendorRecord() As String()
        ' The key is 8 characters: district "01" and vendor "123456" give "01123456".
        Dim VendorString As String = ""
        Try
            VendorString = VendorString.PadRight(8, " ")
            Mid$(VendorString, 1, 2) = CurrentReq.District
            Mid$(VendorString, 3, 6) = txtVendor.Text
        Catch e As Exception
        End Try
        ' A non-numeric district is not sent.
        If IsNumeric(Mid(VendorString, 1, 2)) = False Then
            ' A blank or non-numeric district sends nothing and leaves _Vendor unchanged.
            Return Nothing
        End If
        ' Reset before sending, so a vendor that is not found does not leave the previous one in
        ' place.
        _Vendor = New VENDOR("Initialize")
        SendRequest("GLD", "50", "21", "N", VendorString)
        ' The reply is handled through the callback. The function's value is always Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' 13/03: the PO message library; 24-char key, district in 1-2 and "PO" in 3-4.
    ''' </summary>
    Private Function GetMessages() As String
        Dim Keystring As String = ""
        Try
            Keystring = Keystring.PadRight(24, " ")
            ' A UserDiNo of "5" gives "05PO" followed by 20 spaces.
            Mid(Keystring, 1, 2) = UserDiNo.Trim.PadLeft(2, "0")
            Mid(Keystring, 3, 2) = "PO"
        Catch ex As Exception
        End Try
        SendRequest("GLPXCM", "13", "03", "N", Keystring)
        Return Nothing
    End Function

    ''' <summary>
    ''' 13/04: the user's routing groups; 38-char key with the district in 1-2.
    ''' </summary>
    Private Function GetRoutingGroups() As String
        Dim Keystring As String = ""
        Try
            Keystring = Keystring.PadRight(38, " ")
            ' The district is padded to two digits, and the rest of the key stays spaces.
            Mid(Keystring, 1, 2) = UserDiNo.Trim.PadLeft(2, "0")
        Catch ex As Exception
        End Try
        SendRequest("GLPXCM", "13", "04", "N", Keystring)
        Return Nothing
    End Function

    ''' <summary>
    ''' 13/02: the commodity codes; 22-char key with the district in 1-2.
    ''' </summary>
    Private Function GetCommodityCodes() As String
        Dim Keystring As String = ""
        Try
            Keystring = Keystring.PadRight(22, " ")
            ' Same layout as the other lookups, with a 22-character key.
            Mid(Keystring, 1, 2) = UserDiNo.Trim.PadLeft(2, "0")
        Catch ex As Exception
        End Try
        SendRequest("GLPXCM", "13", "02", "N", Keystring)
        Return Nothing
    End Function

    ''' <summary>
    ''' 13/01: the ship-to locations; 22-char key with the district in 1-2.
    ''' </summary>
    Private Function GetShippingLocations() As String
        Dim Keystring As String = ""
        Try
            Keystring = Keystring.PadRight(22, " ")
            ' Same 22-character layout as the commodity key.
            Mid(Keystring, 1, 2) = UserDiNo.Trim.PadLeft(2, "0")
        Catch ex As Exception
        End Try
        SendRequest("GLPXCM", "13", "01", "N", Keystring)
        Return Nothing
    End Function

    ''' <summary>
    ''' 12/02: whether the PO type is picked from the list ("Y" into _EditPOType); key district and
    ''' "PXENCM".
    ''' </summary>
    Protected Friend Function GetEditPOType() As String()
        ' SendRequest returns only after the reply, so the flag read next already reflects it.
        SendRequest("GLPXCM", "12", "02", "Y", UserDiNo & "PXENCM")
        If _USERSEC_PXENCM.POTypeRequired = True Then
            _EditPOType = "Y"
        End If
        Return Nothing
    End Function

    Private Sub SendRequest(ByVal TaskModule As String, ByVal Command As String, ByVal CommandOption As String, ByVal Flag As String, ByVal Keystring As String)
        ' Waits for any request still in progress. DoEvents lets other events run, so a request
        ' started from an event handler queues here behind the current one.
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True

        ' Caching is off and the records are reset, so each reply starts from an empty record set.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")
        ' Both handlers are added on each request.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending query to server..")
        _SearchSocket = EntryPoint._MySocketProxy
        ' The task is "GLD" with the given module and "GENERAL". The command carries the command,
        ' option, "00", flag and key.
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", TaskModule, "GENERAL")
        _SearchSocket.CommandInfo = New ServerCommandInfo(_SearchSocket.TaskInfo, Command, CommandOption, "00", Flag, Keystring)
        _SearchSocket.SendCommand(_SearchSocket.TaskInfo, _SearchSocket.CommandInfo)
        DisplayStatus("Query sent waiting for server..")

        ' Blocks the caller, with the UI still pumping, until the reply handler or the timeout
        ' clears _IsProcessing.
        While _IsProcessing
            Application.DoEvents()
        End While
    End Sub
#End Region

#Region "Handles Statements"
    ' The fields are shown read-only, so these mostly keep the dirty flag and the field states in
    ' step with what the code fills in.
    Private Sub txtProg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProg.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtRoom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoom.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtMisc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMisc.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtFOB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFOB.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtTerms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTerms.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtPOType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPOType.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtDiscount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscount.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtBuyer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuyer.TextChanged
        _IsDirty = True
    End Sub

    Private Sub txtSite_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSite.TextChanged
        _IsDirty = True
    End Sub

    Private Sub cboReleased_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReleased.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub cboBuyer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBuyer.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub cboCommodity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCommodity.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub cboRouting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRouting.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub cboPOType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPOType.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub cboConfirm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConfirm.SelectedIndexChanged
        _IsDirty = True
    End Sub

    Private Sub cboSite_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSite.SelectedIndexChanged
        _IsDirty = True
        ' When a site is required, the text box mirrors the code picked in the list.
        Try
            If _USERSEC_PXENCM.SiteRequired Then
                txtSite.Text = cboSite.SelectedValue.ToString
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each message selection changes the tab captions, so the field states are refreshed.
    ''' </summary>
    Private Sub cboMessage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeg1.SelectedIndexChanged, cboBeg2.SelectedIndexChanged, cboBeg3.SelectedIndexChanged, cboBeg4.SelectedIndexChanged, cboBeg5.SelectedIndexChanged, cboEnd1.SelectedIndexChanged, cboEnd2.SelectedIndexChanged, cboEnd3.SelectedIndexChanged, cboEnd4.SelectedIndexChanged, cboEnd5.SelectedIndexChanged
        _IsDirty = True
        EnableDisableFields()
    End Sub

    ''' <summary>
    ''' The combo is read-only here: it moves with the clearing and display, the ship browse and the
    ''' ship box's validation when the form closes, none of which Save stores, so it leaves the
    ''' unsaved-changes flag alone.
    ''' </summary>
    Private Sub cboShipLoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboShipLoc.SelectedIndexChanged
        Try
            ' A blank selection shows the first address instead.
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

    Private Sub tsReturnShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsReturnShip.Click
        Try
            ' Puts the combo and the ship box back on the number held in txtShipNum.
            cboShipLoc.SelectedValue = txtShipNum.Text
            txtShipping.Text = txtShipNum.Text
            cboShipLoc.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsReturnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsReturnAdd.Click
        Try
            Dim I As Integer
            Dim booPrs As Boolean
            For I = 0 To cboAddressNum.ListCount - 1
                ' The first two characters of each entry are compared with txtAddNum, so an entry
                ' starting "02" matches "02". An entry shorter than two characters throws and ends
                ' the search.
                If cboAddressNum.List(I).ToString.Substring(0, 2) = txtAddNum.Text Then
                    booPrs = True
                    Exit For
                End If
            Next
            If booPrs Then
                cboAddressNum.SelectedIndex = I
            Else
                ' No match selects the first entry.
                cboAddressNum.SelectedIndex = 0
            End If
            cboAddressNum.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the browsed beginning message into the slot of the button.
    ''' </summary>
    Private Sub tsBeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBeg1.Click, tsBeg2.Click, tsBeg3.Click, tsBeg4.Click, tsBeg5.Click
        Try
            ' Only the slot of the clicked button is written.
            If sender Is tsBeg1 Then cboBeg1.Text = txtBegID.Text
            If sender Is tsBeg2 Then cboBeg2.Text = txtBegID.Text
            If sender Is tsBeg3 Then cboBeg3.Text = txtBegID.Text
            If sender Is tsBeg4 Then cboBeg4.Text = txtBegID.Text
            If sender Is tsBeg5 Then cboBeg5.Text = txtBegID.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtShipping_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShipping.Validating
        ' Padded to four digits, so "12" becomes "0012". A blank box becomes "0000", the row
        ' LoadDropDowns adds when the server has none.
        txtShipping.Text = txtShipping.Text.PadLeft(4, "0"c)
        If _dtShippingAddress.Rows.Find(txtShipping.Text) Is Nothing Then
            MsgBox("A valid shipping location must be entered.", , _ScreenTitle)
            ' Cancel keeps focus in the box until a number found in the table is entered.
            e.Cancel = True
            Exit Sub
        End If
        Try
            cboShipLoc.SelectedValue = txtShipping.Text
            txtShipNum.Text = txtShipping.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtSite_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSite.Validating
        ' A blank site stays blank. Otherwise it is padded, so "12" becomes "0012".
        If txtSite.Text.Trim <> "" Then
            txtSite.Text = txtSite.Text.PadLeft(4, "0"c)
        End If
        ' A logon-site user may only give their own site.
        If _USERSEC_GUIPURCH.LogonSiteUser Then
            If UserSite <> txtSite.Text Then
                MsgBox("Invalid site.", , _ScreenTitle)
                e.Cancel = True
                Exit Sub
            End If
        End If
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            ' A remote entry user with no site table must give their own site; with a table, the
            ' site must be in it. RemoteSiteOverride lifts either rule.
            If Not _USERSEC_PXSITE.SiteTableFilled Then
                If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                    If UserSite <> txtSite.Text Then
                        MsgBox("Invalid site.", , _ScreenTitle)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            ElseIf Not _USERSEC_PXSITE.ValidSite(txtSite.Text) Then
                If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                    MsgBox("This site is invalid for you.", , _ScreenTitle)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' When a site is required the list follows the box. A code not in the list is ignored.
        If _USERSEC_PXENCM.SiteRequired Then
            Try
                cboSite.SelectedValue = txtSite.Text
            Catch ex As Exception
            End Try
        End If
    End Sub
#End Region

End Class
