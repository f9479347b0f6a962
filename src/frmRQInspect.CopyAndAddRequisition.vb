' Starts, copies, cancels and assigns PO numbers to requisitions for frmRQInspect, and opens its
' budget, board-action and BBP-flag dialogs. The add-style actions disable the form and ask
' CurrentReq whether adding is allowed. They then fill the controls from CurrentReq while
' _booLoadingNewReq is raised, and reset the requisition and PO number boxes to "*New*" or blank
' depending on auto-numbering. Last, they clear _IsDirty, refresh field enablement and status
' strips, and re-enable the form. PO assignment repeats a dialog through the shared
' _booNeedToCallAgain flag until the user cancels, succeeds, or gets an error other than a number
' already in use. The String-returning actions always return an empty string.
#Region "Option Statements"

Option Explicit On
Option Strict On

#End Region

#Region "Imports Statements"

Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.CvtData
Imports TELTANORSystem.GUI.Controls

Imports TELTANORNetRestClients.TELTANORServerOptions
Imports TELTANORSystem.ConstantsAndStructures

#End Region

Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shows frmRQBudgetUpdate modally over this form for CurrentReq; an exception raised while the
    ''' dialog runs is caught and not reported, and nothing is read back from the dialog here.
    ''' </summary>
    Private Function BudgetActionUpdate() As String
        _frmRQBudgetUpdate = New frmRQBudgetUpdate(CurrentReq)
        Try
            _frmRQBudgetUpdate.ShowDialog(Me)
        Catch ex As Exception

        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Same pattern as BudgetActionUpdate, using frmRQInsBBPFlags for CurrentReq.
    ''' </summary>
    Private Function InspectBBPFlags() As String
        _frmRQInsBBPFlags = New frmRQInsBBPFlags(CurrentReq)
        Try
            _frmRQInsBBPFlags.ShowDialog(Me)
        Catch ex As Exception

        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Same pattern as BudgetActionUpdate, using frmRQBAUpdate for CurrentReq.
    ''' </summary>
    Private Function BoardActionUpdate() As String
        _frmRQBAUpdate = New frmRQBAUpdate(CurrentReq)
        Try
            _frmRQBAUpdate.ShowDialog(Me)
        Catch ex As Exception

        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Turns the requisition already loaded in CurrentReq into a new copy in add mode, keeping the
    ''' other field values already on screen and refreshing only the number, PO and released fields.
    ''' </summary>
    Private Function MakeCopy() As String
        Me.Enabled = False

        ' CanAddRequisition(True) acts as a permission check; when it refuses, CheckAddError is
        ' shown and the form closes, after being re-enabled so the close can proceed.
        If Not CurrentReq.CanAddRequisition(True) Then

            MsgBox(CurrentReq.CheckAddError, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            Me.Close()
            Return ""

        End If

        DisplayStatus("Copying requisition records..")

        ' CopyRequisition gets True only when the requisition's Year differs from UserYear(). For
        ' example, a requisition from a year other than the user's working year is copied with
        ' True.
        If CurrentReq.Year = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear() Then
            CurrentReq.CopyRequisition(False)
        Else
            CurrentReq.CopyRequisition(True)
        End If

        ' Add mode is set before the controls are refilled, so EnableDisableFields at the end sees
        ' the new mode.
        Mode = DATA_FORM_MODE.ADD_MODE

        DisplayStatus("Loading Data..")
        ' The flag stays raised through all the control assignments and numbering resets below and
        ' is lowered only after _IsDirty is cleared.
        _booLoadingNewReq = True
        'Load Form controls with data
        With CurrentReq
            ' ReqNumber and PONumber written here are replaced below by "*New*" or blank; only the
            ' released flag survives from this block.
            Me.txtReqNum.Text = .ReqNumber
            Me.txtPONumber.Text = .PONumber
            Me.cboReleased.SelectedValue = .ReleasedFlag
        End With


        ' GetRQAutoNumber sets _booRQAutoNumbered, which decides between the "*New*" placeholder
        ' and a blank box for a manually typed number.
        Call GetRQAutoNumber()
        If _booRQAutoNumbered Then
            Me.txtReqNum.Text = "*New*"
        Else
            Me.txtReqNum.Text = ""
        End If

        ' GetPOAutoNumber is skipped for remote-entry users; their PO box is always blanked, so
        ' _booPOAutoNumbered is not consulted for them.
        If Not _USERSEC_GUIPURCH.RemoteEntryUser Then
            Call GetPOAutoNumber()

        End If

        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            Me.txtPONumber.Text = ""
        Else
            If _booPOAutoNumbered Then
                Me.txtPONumber.Text = "*New*"
            Else
                Me.txtPONumber.Text = ""
            End If
        End If

        ' The user's default routing group wins when it is non-blank; otherwise the first list
        ' entry is chosen. A failing selection, such as index 0 on an empty list, leaves routing
        ' unchanged.
        If booRoutingEnabled Then

            Try
                If _holdDefaultGroup.Trim <> "" Then
                    cboRouting.SelectedValue = _holdDefaultGroup
                Else
                    Me.cboRouting.SelectedIndex = 0
                End If
            Catch ex As Exception
            End Try

        End If

        ' _IsDirty is cleared only after every programmatic assignment above, so the copy starts
        ' unmodified.
        _IsDirty = False
        _booLoadingNewReq = False
        EnableDisableFields()
        setUpStatusStrips()
        DisplayStatus("")
        Me.Enabled = True


        Return ""

    End Function

    ''' <summary>
    ''' Loads the requisition held in HoldCopyReq into every control in add mode, including vendor
    ''' addresses, routing, messages and the account grid, then resets numbering the same way
    ''' MakeCopy does.
    ''' </summary>
    Private Function SetupAddforCopiedReq() As String
        Me.Enabled = False


        ' CurrentReq is replaced before the permission check, so the check and all later reads use
        ' the held copy.
        CurrentReq = HoldCopyReq
        If Not CurrentReq.CanAddRequisition(True) Then
            MsgBox(CurrentReq.CheckAddError, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            Me.Close()
            Return ""
        End If
        Mode = DATA_FORM_MODE.ADD_MODE

        DisplayStatus("Loading Data..")
        _booLoadingNewReq = True
        'Load Form controls with data
        With CurrentReq
            Me.txtControl.Text = .Control
            Me.txtReqNum.Text = .ReqNumber
            Me.txtPONumber.Text = .PONumber
            Me.cboConfirm.SelectedValue = .ConfirmingMessage
            Me.txtDescription.Text = .BoardDescription
            Me.cboShipLoc.SelectedValue = .ShippingAddress
            Me.txtShipping.Text = .ShippingAddress
            ' A blank or all-space DatePrinted is shown as "N/A" in the status strip.
            If .DatePrinted.Trim = "" Then
                tslPrinted.Text = "Date Printed: N/A"
            Else
                tslPrinted.Text = "Date Printed: " + .DatePrinted
            End If
            ' cboSite is set only when a site is required, while txtSite always receives the site.
            If _USERSEC_PXENCM.SiteRequired Then
                Me.cboSite.SelectedValue = .Site
            End If
            Me.txtSite.Text = .Site


            Me.txtStores.Text = .StoresNumber
            Me.txtSubmittedBy.Text = .SubmittedBy
            Me.cboReleased.SelectedValue = .ReleasedFlag
            SetDateControl(Me.dtpDelDate, .DeliveryDate)
            Me.cboBuyer.SelectedValue = .Buyer
            Me.txtBuyer.Text = .Buyer
            Me.txtVendor.Text = .Vendor

            ' The vendor address, additional address and conflict lookups run before the
            ' address-number selection below, which searches the items of cboAddressNum.
            Call VendorAddresses()
            Call GetAdditionalAddress()
            Call GetVendorconflicts()
            Try
                SelectByListItemTag(Me.cboAddressNum, .VendorAddrNumber)
            Catch vOtherException As Exception
            End Try

            Me.txtShipPercent.Text = ""
            ' txtShipPercent is cleared first, so a Nothing ShipPct leaves it blank rather than
            ' keeping an earlier value.
            If Not IsNothing(_Vendor.ShipPct) Then
                Me.txtShipPercent.Text = _Vendor.ShipPct
            End If
            ' Skipped when VendorAddrNumber is Nothing, because Trim is called on it.
            If Not IsNothing(.VendorAddrNumber) Then
                SelectVendorAddressNumber(.VendorAddrNumber.Trim)
            End If

            SetDateControl(Me.dtpRemoteDate, .RemoteDate)
            Me.txtTax.Text = .Tax
            Me.txtDiscount.Text = .Discount
            Me.txtWarehouse.Text = .Warehouse
            Try
                Me.cboWarehouse.SelectedValue = .Warehouse
            Catch vOtherException As Exception
            End Try


            If .DatePaid.Trim = "" Then
                tslDatePaid.Text = "Date Paid: N/A"
            Else
                tslDatePaid.Text = "Date Paid: " + .DatePaid
            End If

            tslChangeOrder.Text = "Change Order: " + .DisplayChangeOrder

            Me.cboPOType.SelectedValue = .POType
            Me.txtPOType.Text = .POType.Trim
            Me.cboCommodity.SelectedValue = .Commodity
            Me.txtTerms.Text = .Terms
            Me.txtFOB.Text = .FOB
            Try
                Dim Filter As String
                ' Builds a DataView row filter on the Group column. For example, a RoutingGroup of
                ' ADMIN gives Group = 'ADMIN'.
                Filter = "Group = '" & .RoutingGroup & "'"

                Dim dv As DataView
                Dim intRowCount As Integer

                dv = New DataView(_dtRouting, Filter, "Group", DataViewRowState.CurrentRows)
                intRowCount = dv.Count
                ' When no routing row matches, a row with blank District and User is appended so
                ' the group can still be selected below, and _booNeedToReloadRouting records that
                ' the table was changed.
                If intRowCount = 0 Then
                    Dim newRow As DataRow
                    With _dtRouting
                        newRow = .NewRow
                        newRow("District") = ""
                        newRow("User") = ""
                        newRow("Group") = CurrentReq.RoutingGroup
                        .Rows.Add(newRow)
                        _booNeedToReloadRouting = True
                    End With
                End If
            Catch ex As Exception

            End Try

            ' Runs after the possible row insertion, so the copied group is present in _dtRouting
            ' when selected.
            Me.cboRouting.SelectedValue = .RoutingGroup
            SetDateControl(Me.dtpMiscDate, .MiscDate)
            Me.txtMisc.Text = .MiscText
            Me.cboBeg1.SelectedValue = .BegMessage1
            Me.cboBeg2.SelectedValue = .BegMessage2
            Me.cboBeg3.SelectedValue = .BegMessage3
            Me.cboBeg4.SelectedValue = .BegMessage4
            Me.cboBeg5.SelectedValue = .BegMessage5

            Me.cboEnd1.SelectedValue = .EndMessage1
            Me.cboEnd2.SelectedValue = .EndMessage2
            Me.cboEnd3.SelectedValue = .EndMessage3
            Me.cboEnd4.SelectedValue = .EndMessage4
            Me.cboEnd5.SelectedValue = .EndMessage5

            Me.txtProg.Text = .MiscProgram
            Me.txtRoom.Text = .MiscRoom

            Dim dt As DataTable
            Dim i As Integer

            dt = New DataTable
            ' The DataTable created on the previous line is immediately replaced by
            ' AccountClassDataTable, which may be Nothing.
            dt = .AccountClassDataTable

            If Not IsNothing(dt) Then
                ' Each account row becomes one grid row: column 0 is a 1-based line label, column
                ' 1 is "L", then Account, Percent and Budget Balance. Two rows give labels "1."
                ' and "2.".
                For i = 0 To dt.Rows.Count - 1
                    Me.grdMain.AddRow()
                    Me.grdMain.SetCellValue(0, i, (i + 1) & ".")
                    Me.grdMain.SetCellValue(1, i, "L")
                    Me.grdMain.SetCellValue(2, i, dt.Rows(i).Item("Account"))

                    Me.grdMain.SetCellValue(3, i, dt.Rows(i).Item("Percent"))
                    Me.grdMain.SetCellValue(4, i, dt.Rows(i).Item("Budget Balance"))
                Next

            End If
        End With
        ' Growing and shrinking the width by one pixel leaves it unchanged but makes the grid go
        ' through a resize after the rows are added.
        Me.grdMain.Width = Me.grdMain.Width + 1
        Me.grdMain.Width = Me.grdMain.Width - 1

        ' Repeats MakeCopy's numbering and routing reset on the freshly loaded copy; the number
        ' fields set here are overwritten right after.
        DisplayStatus("Loading Data..")
        _booLoadingNewReq = True
        'Load Form controls with data
        With CurrentReq
            Me.txtReqNum.Text = .ReqNumber
            Me.txtPONumber.Text = .PONumber

        End With


        Call GetRQAutoNumber()
        If _booRQAutoNumbered Then
            Me.txtReqNum.Text = "*New*"
        Else
            Me.txtReqNum.Text = ""
        End If

        If Not _USERSEC_GUIPURCH.RemoteEntryUser Then
            Call GetPOAutoNumber()

        End If

        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            Me.txtPONumber.Text = ""
        Else
            If _booPOAutoNumbered Then
                Me.txtPONumber.Text = "*New*"
            Else
                Me.txtPONumber.Text = ""
            End If
        End If

        If booRoutingEnabled Then

            Try
                If _holdDefaultGroup.Trim <> "" Then
                    cboRouting.SelectedValue = _holdDefaultGroup
                Else
                    Me.cboRouting.SelectedIndex = 0
                End If
            Catch ex As Exception
            End Try

        End If

        _IsDirty = False
        _booLoadingNewReq = False
        EnableDisableFields()
        setUpStatusStrips()
        ' When the inactive-vendor label is shown, the status bar keeps a message about the
        ' deleted vendor instead of being cleared.
        If Me.lblInactiveVendor.Visible Then
            DisplayStatus("The Vendor is not valid, it is deleted.")
        Else
            DisplayStatus("")
        End If

        Me.Enabled = True

        Return ""

    End Function
    ''' <summary>
    ''' Cancelling has two phases. CancelRequisitionCall(True) checks whether cancelling is allowed,
    ''' and only after the user confirms does CancelRequisitionCall(False) carry it out.
    ''' </summary>
    Private Function CancelRequisition() As String
        Me.Enabled = False


        If Not CurrentReq.CancelRequisitionCall(True) Then
            MsgBox(CurrentReq.CancelRequisitionError, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            DisplayStatus("Cancel Requisition failed.")
            Return ""
        End If
        ' Answering No re-enables the form and leaves the requisition untouched.
        If MsgBox("Do you want to cancel the requistion?", MsgBoxStyle.YesNo, "Requisition Entry") = MsgBoxResult.Yes Then
            If Not CurrentReq.CancelRequisitionCall(False) Then
                MsgBox(CurrentReq.CancelRequisitionError, MsgBoxStyle.OkOnly, "Requisition Entry")
                Me.Enabled = True
                DisplayStatus("Cancel Requisition failed.")
                Return ""
            Else
                MsgBox("Cancel Requisition Successful.", MsgBoxStyle.OkOnly, "Requisition Entry")
                ' booRequisitionDeleted marks that this requisition was cancelled before the form
                ' closes.
                booRequisitionDeleted = True
                ' A disabled form does not close under Mono, so it is enabled first.
                Me.Enabled = True
                Me.Close()
            End If
        Else
            Me.Enabled = True
            DisplayStatus("Cancel Requisition cancelled.")
        End If

        Return ""

    End Function
    ''' <summary>
    ''' Checks with AssignPONumberCall(True), refreshes the PO auto-number setting, then repeats the
    ''' assignment dialog until GetTheAutoNumber lowers _booNeedToCallAgain.
    ''' </summary>
    Private Function AssignPONumber() As String
        Me.Enabled = False


        If Not CurrentReq.AssignPONumberCall(True) Then
            MsgBox(CurrentReq.AssignPONumberError, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            DisplayStatus("Assign PO Number failed.")
            Return ""
        End If
        Call GetPOAutoNumber()

        ' Raised before the loop so GetTheAutoNumber runs at least once; the loop depends entirely
        ' on that method setting the flag back to False.
        _booNeedToCallAgain = True
        While _booNeedToCallAgain
            GetTheAutoNumber()

        End While
        Me.Enabled = True

        Return ""

    End Function
    ''' <summary>
    ''' One round of PO assignment. The dialog is built from _booPOAutoNumbered and always disposed,
    ''' and _booCancelled, _AutoNumberPO and _PassPONumber are read after it closes.
    ''' </summary>
    Private Function GetTheAutoNumber() As String
        _frmAssignPONum = New frmAssignPONum(_booPOAutoNumbered)
        Try
            _frmAssignPONum.ShowDialog(Me)
        Catch ex As Exception

        Finally
            _frmAssignPONum.Dispose()
        End Try

        ' On cancel, the loop in AssignPONumber ends without calling the server.
        If _booCancelled Then
            DisplayStatus("Assign PO Number cancelled.")
            _booNeedToCallAgain = False
            Return ""

        End If

        If Not CurrentReq.AssignPONumberCall(False, _AutoNumberPO, _PassPONumber) Then
            ' Only errors whose first 52 characters equal this exact text, which is 52 characters
            ' long, keep the loop running so another number can be entered. Any other error ends
            ' the loop.
            If Mid(CurrentReq.AssignPONumberError, 1, 52) = "Error: Manually selected PO Number is already in use" Then
                MsgBox(CurrentReq.AssignPONumberError, MsgBoxStyle.OkOnly, "Requisition Entry")
                DisplayStatus("Assign PO Number failed.")
                _booNeedToCallAgain = True
            Else
                MsgBox(CurrentReq.AssignPONumberError, MsgBoxStyle.OkOnly, "Requisition Entry")
                DisplayStatus("Assign PO Number failed.")
                _booNeedToCallAgain = False
            End If

        Else
            MsgBox("PO Number " & CurrentReq.AssignedPONumber & " was assigned.", MsgBoxStyle.OkOnly, "Requisition Entry")
            ' Owner is cast to frmMain; when it is in the Requisition layout, its grid selection
            ' is moved to the newly assigned PO.
            If CType(Me.Owner, frmMain).MainMode = frmMain.LayoutMode.Requisition Then
                CType(Me.Owner, frmMain).ReqGridSelectedPO = CurrentReq.AssignedPONumber
            End If
            Try
                ' The requisition is reloaded to show the new PO; a reload exception is caught,
                ' and the success status is still displayed.
                GetRequisition()
            Catch ex As Exception

            End Try
            DisplayStatus("Assign PO Number Successful.")
            _booNeedToCallAgain = False
        End If
        Return ""
    End Function
    ''' <summary>
    ''' True when no requisition with this number exists for the district and year. The typed number
    ''' is left-padded with zeros to six characters, so 42 becomes 000042; the fourth argument is
    ''' passed as the literal "000000".
    ''' </summary>
    Private Function ValidRQNumber() As Boolean
        Dim vobjRequisition As New Requisition
        If vobjRequisition.RQNumberExist(CurrentReq.District, CurrentReq.Year, Me.txtReqNum.Text.PadLeft(6, "0"c), "000000") Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' True when no purchase order with the zero-padded typed number exists for CurrentReq's
    ''' district and year; padding works as in ValidRQNumber.
    ''' </summary>
    Private Function ValidPONumber() As Boolean
        Dim vobjPurchaseOrder As New PurchaseOrder
        Dim Value As Boolean
        Value = vobjPurchaseOrder.POExist(CurrentReq.District, CurrentReq.Year, Me.txtPONumber.Text.PadLeft(6, "0"c))
        If Value Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Starts a blank requisition. It clears the screen and grid, checks permission on a new
    ''' Requisition, creates its records, loads their values and defaults, and resets numbering as
    ''' the copy paths do.
    ''' </summary>
    Private Sub AddNewRequisition()
        Me.Enabled = False


        ClearScreen()
        Me.grdMain.ClearGrid()
        CurrentReq = New Requisition
        If Not CurrentReq.CanAddRequisition(True) Then
            MsgBox(CurrentReq.CheckAddError, MsgBoxStyle.OkOnly, "Requisition Entry")
            Me.Enabled = True
            Me.Close()
            Exit Sub
        End If
        DisplayStatus("Adding new requisition records..")
        ' The record is created only after CanAddRequisition passes; a refusal closes the form
        ' before anything is created.
        CurrentReq.CreateANewRequisition()
        Mode = DATA_FORM_MODE.ADD_MODE

        DisplayStatus("Loading Data..")
        _booLoadingNewReq = True
        'Load Form controls with data
        With CurrentReq
            Me.txtControl.Text = .Control
            Me.txtReqNum.Text = .ReqNumber
            Me.txtPONumber.Text = .PONumber
            Me.cboConfirm.SelectedValue = .ConfirmingMessage
            Me.txtDescription.Text = .BoardDescription
            Me.cboShipLoc.SelectedValue = .ShippingAddress
            Me.txtShipping.Text = .ShippingAddress
            If _USERSEC_PXENCM.SiteRequired Then
                Me.cboSite.SelectedValue = .Site
            End If
            Me.txtSite.Text = .Site
            ' When a site is required, cboSite is selected again from txtSite inside a Try, so a
            ' site missing from the list does not stop loading.
            If _USERSEC_PXENCM.SiteRequired Then
                Try
                    Me.cboSite.SelectedValue = Me.txtSite.Text
                Catch ex As Exception
                End Try

            End If

            Me.txtStores.Text = .StoresNumber
            Me.txtSubmittedBy.Text = .SubmittedBy
            Me.cboReleased.SelectedValue = .ReleasedFlag
            SetDateControl(Me.dtpDelDate, .DeliveryDate)
            Me.cboBuyer.SelectedValue = .Buyer
            Me.txtBuyer.Text = .Buyer
            Me.txtVendor.Text = .Vendor
            Call GetAdditionalAddress()
            Call GetVendorconflicts()
            Try
                SelectByListItemTag(Me.cboAddressNum, .VendorAddrNumber)
            Catch vOtherException As Exception
            End Try

            Me.txtShipPercent.Text = ""
            If Not IsNothing(_Vendor.ShipPct) Then
                Me.txtShipPercent.Text = _Vendor.ShipPct
            End If
            Call SelectVendorAddressNumber(.VendorAddrNumber.Trim)
            SetDateControl(Me.dtpRemoteDate, .RemoteDate)
            Me.txtTax.Text = .Tax
            Me.txtDiscount.Text = .Discount
            Me.txtWarehouse.Text = .Warehouse
            Try
                Me.cboWarehouse.SelectedValue = .Warehouse
            Catch vOtherException As Exception

            End Try

            Me.cboPOType.SelectedValue = .POType
            Me.txtPOType.Text = .POType.Trim
            Me.cboCommodity.SelectedValue = .Commodity
            ' FOB comes from the district's PXFOB program option when a record is returned,
            ' trimmed; otherwise the requisition's own FOB is used.
            Dim Param As New GlobalServerCalls.GetProgOptionRecordParms(.District, "PXFOB")
            Dim rec As GlobalServerCalls.ProgramOptionRecord
            rec = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, Param)
            If IsNothing(rec) Then
                Me.txtFOB.Text = .FOB
            Else
                Me.txtFOB.Text = rec.Value.Data.Trim
            End If
            rec = Nothing

            ' Terms follow the same rule as FOB, using the PXTRM option and falling back to the
            ' requisition's Terms.
            Param = New GlobalServerCalls.GetProgOptionRecordParms(.District, "PXTRM")
            rec = GlobalServerCalls.GetProgamOptionRecord(_MySocketProxy, Param)
            If IsNothing(rec) Then
                Me.txtTerms.Text = .Terms
            Else
                Me.txtTerms.Text = rec.Value.Data.Trim
            End If
            Me.cboRouting.SelectedValue = .RoutingGroup
            SetDateControl(Me.dtpMiscDate, .MiscDate)
            Me.txtMisc.Text = .MiscText
            Me.cboBeg1.SelectedValue = .BegMessage1
            Me.cboBeg2.SelectedValue = .BegMessage2
            Me.cboBeg3.SelectedValue = .BegMessage3
            Me.cboBeg4.SelectedValue = .BegMessage4
            Me.cboBeg5.SelectedValue = .BegMessage5

            Me.cboEnd1.SelectedValue = .EndMessage1
            Me.cboEnd2.SelectedValue = .EndMessage2
            Me.cboEnd3.SelectedValue = .EndMessage3
            Me.cboEnd4.SelectedValue = .EndMessage4
            Me.cboEnd5.SelectedValue = .EndMessage5

            Me.txtProg.Text = .MiscProgram
            Me.txtRoom.Text = .MiscRoom

            Dim dt As DataTable
            Dim i As Integer

            dt = New DataTable
            dt = .AccountClassDataTable

            If Not IsNothing(dt) Then
                For i = 0 To dt.Rows.Count - 1
                    Me.grdMain.AddRow()
                    Me.grdMain.SetCellValue(0, i, (i + 1) & ".")
                    Me.grdMain.SetCellValue(1, i, "L")
                    Me.grdMain.SetCellValue(2, i, dt.Rows(i).Item("Account"))
                    Me.grdMain.SetCellValue(3, i, dt.Rows(i).Item("Percent"))
                    Me.grdMain.SetCellValue(4, i, dt.Rows(i).Item("Budget Balance"))
                Next

            End If

        End With
        Me.grdMain.Width = Me.grdMain.Width + 1
        Me.grdMain.Width = Me.grdMain.Width - 1

        ' RemoteDate loaded above is replaced by GetDefaultDate, and LoadDefaultValues runs after
        ' all field loading, so what it sets is not overwritten by the block above.
        SetDateControl(Me.dtpRemoteDate, GetDefaultDate())
        LoadDefaultValues()

        Call GetRQAutoNumber()
        If _booRQAutoNumbered Then
            Me.txtReqNum.Text = "*New*"
        Else
            Me.txtReqNum.Text = ""
        End If

        If Not _USERSEC_GUIPURCH.RemoteEntryUser Then
            Call GetPOAutoNumber()

        End If

        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            Me.txtPONumber.Text = ""
        Else
            If _booPOAutoNumbered Then
                Me.txtPONumber.Text = "*New*"
            Else
                Me.txtPONumber.Text = ""
            End If
        End If

        ' Unlike the copy paths, no routing default is applied before the loading flag is lowered
        ' and the fields are re-enabled.
        _IsDirty = False
        _booLoadingNewReq = False
        EnableDisableFields()
        setUpStatusStrips()
        DisplayStatus("")
        Me.Enabled = True

    End Sub


End Class
