' Copies an existing requisition into a new one: the user picks a fiscal year and a requisition or
' PO number, Process looks it up through _CurrentReq, and when "Select" is chosen a checkbox grid
' lists its line items. Save runs a chain of checks (item selection, header data, account lines,
' balances, item readiness) and adds the copy with server-assigned numbers. Edit First, or any
' failed check, instead puts the copied requisition in HoldCopyReq, sets booCopyEditFirst and
' closes the form. Auto-number and vendor checks go to the server through the shared EntryPoint
' callback object: each lookup waits on the global _IsProcessing flag, registers its handler,
' sends a command and pumps messages until a callback or a timeout clears the flag.
Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI
Imports TELTANORSystem.TELTANORNetBase.DatabaseRoutines
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Public Class frmCopyReq

    ''' <summary>
    ''' Backs cboFY with 100 two-digit year keys built in LoadDropDowns.
    ''' </summary>
    Private _dtFY As New DataTable
    ''' <summary>
    ''' Backs cboItems with two rows: "A" copies every line item and "S" shows the grid so items can
    ''' be picked.
    ''' </summary>
    Private _dtItems As New DataTable
    ''' <summary>
    ''' Set by GetRequisition when a lookup succeeds; EnableDisableFields uses it to allow Save and
    ''' Edit First only after a requisition has been found.
    ''' </summary>
    Private _haveRecords As Boolean = False
    ''' <summary>
    ''' The requisition the form works on: GetRequisition fills it, MakeCopy turns it into a copy,
    ''' validItemsSelected removes unchecked items, and Save or Edit First hands it on.
    ''' </summary>
    Private _CurrentReq As New Requisition
    ''' <summary>
    ''' Grid column 0; LoadGrid checks it on every row and validItemsSelected reads it to decide
    ''' which items to keep.
    ''' </summary>
    Private _CheckCol As New DataGridViewCheckBoxColumn
    ''' <summary>
    ''' Set only by the RQ auto-number callback and copied onto the requisition at save time; if it
    ''' stays False, ValidAddData rejects the save.
    ''' </summary>
    Private _booRQAutoNumbered As Boolean = False
    ''' <summary>
    ''' Set only by the PO auto-number callback; checked only for users who are not remote entry
    ''' users.
    ''' </summary>
    Private _booPOAutoNumbered As Boolean = False
    ''' <summary>
    ''' Shared by all instances; each server lookup points it at EntryPoint._MySocketProxy and then
    ''' changes that proxy's task and command info.
    ''' </summary>
    Private Shared _SearchSocket As TELTANORSocketProxy
    ''' <summary>
    ''' Replaced with a fresh record before each vendor lookup, then filled from the reply when the
    ''' server returns records.
    ''' </summary>
    Private _Vendor As New TELTANORSystem.Databases.GLDSYS.VENDOR("Initialize")
    ''' <summary>
    ''' Set to True by the vendor callback on error replies and to False on status "01";
    ''' VendorRecord does not reset it first, so it can still hold the value from an earlier lookup.
    ''' </summary>
    Private _booNoVendor As Boolean = False
    Private _USERSEC_PXSITE As UserSecurityManager.USERSEC_PXSITE
    ''' <summary>
    ''' Not shown on screen; ValidInputAccountData loads each account class into its Text and
    ''' validates its ClipText.
    ''' </summary>
    Private internalAcctControl As New TELTANORAccountClass

    ''' <summary>
    ''' Set-up order matters: the security structures are initialized before ValidAddData reads
    ''' them, and the grid columns exist before LoadGrid fills any rows.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _USERSEC_PXENCD.Initialize()
        _USERSEC_PXSITE.Initialize()
        ' Starts at the compact 189-pixel height with the grid hidden; GetRequisition grows the
        ' form to 342 only when items are to be picked.
        Me.Size = New System.Drawing.Size(702, 189)
        Me.grdMain.Visible = False
        FormatMainGrid()
        SetUpAccountDataEntry(internalAcctControl, CurrentDistRecord)
        CoreRoutines.SetupFormCaption(Me, "Copy Requisition", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        ' Reorders the menu and toolbar among the form's controls, which decides the order in
        ' which docked controls are laid out.
        Me.Controls.SetChildIndex(Me.mnuMain, 4)
        Me.Controls.SetChildIndex(Me.tsMain, 3)
        SetupToolbar()
        SetupMenuIcons()
        LoadDropDowns()
        ' No requisition is loaded yet, so this leaves Save and Edit First disabled.
        EnableDisableFields()
    End Sub

    Private Sub frmCopyReq_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmCopyReq_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        ' Any keystroke clears the status strip so old messages do not linger.
        DisplayStatus("")

    End Sub

    Private Sub frmCopyReq_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseMove

        DisplayStatus("")

    End Sub

    ''' <summary>
    ''' Edit First: makes the copy, keeps only the checked items, then leaves the copy in
    ''' HoldCopyReq with booCopyEditFirst set for the caller to open in the editor. A failure in
    ''' either step keeps the form open.
    ''' </summary>
    Private Sub tsbReturn_Click(sender As Object, e As EventArgs) Handles tsbReturn.Click, mnuReturn.Click

        If MakeCopy() Then
            If validItemsSelected() Then
                booCopyEditFirst = True
                HoldCopyReq = _CurrentReq

                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each failed check below takes the same exit as Edit First: the copy goes to HoldCopyReq with
    ''' booCopyEditFirst set and the form closes, so the user fixes the requisition in the editor
    ''' rather than here.
    ''' </summary>
    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click, mnuSave.Click

        If MakeCopy() Then
            If validItemsSelected() Then
                If Not ValidAddData() Then
                    booCopyEditFirst = True
                    HoldCopyReq = _CurrentReq

                    Me.Close()

                    Exit Sub
                End If

                If Not ValidInputAccountData() Then
                    booCopyEditFirst = True
                    HoldCopyReq = _CurrentReq

                    Me.Close()

                    Exit Sub
                End If

                ' Runs only after the header and account lines are known to be valid, so the
                ' balance check works on complete account data.
                If Not _CurrentReq.CheckAccountBalancesOK(False) Then
                    booCopyEditFirst = True
                    HoldCopyReq = _CurrentReq

                    Me.Close()

                    Exit Sub
                End If

                If Not _CurrentReq.ItemsReadyForUpdate Then
                    booCopyEditFirst = True
                    HoldCopyReq = _CurrentReq

                    Me.Close()

                    Exit Sub
                End If

                ' The "000000" numbers are placeholders; the auto-number flags read from the
                ' server tell AddRequisition to assign the real numbers, which are then reported
                ' through AddedRQNumber and AddedPONumber.
                With _CurrentReq
                    .AddAutoNumberedPO = _booPOAutoNumbered
                    .AddAutoNumberedReq = _booRQAutoNumbered
                    .ReqNumber = "000000"
                    .PONumber = "000000"
                End With

                'save the requisition
                _CurrentReq.AddRequisition(False)

                If _CurrentReq.AddSuccessful Then
                    DisplayStatus("Add successful.")
                    ' Remote entry users get no PO number here (ValidAddData skips the PO
                    ' auto-number check for them), so only the requisition number is reported.
                    If _USERSEC_GUIPURCH.RemoteEntryUser Then
                        MsgBox("Requisition Number " & _CurrentReq.AddedRQNumber & " has been added.", , "Requisition Entry")
                    Else
                        MsgBox("Requisition Number " & _CurrentReq.AddedRQNumber & " and PO Number " & _CurrentReq.AddedPONumber & " have been added.", , "Requisition Entry")
                    End If
                    Me.Close()
                Else
                    DisplayStatus("Add failed.")
                    booCopyEditFirst = True
                    HoldCopyReq = _CurrentReq
                    Me.Close()
                End If

            End If
        End If

    End Sub

    Private Sub mnuProcess_Click(sender As Object, e As EventArgs) Handles tsbProcess.Click, mnuProcess.Click

        ' Static, so it keeps its value between clicks and guards against a second Process
        ' starting while a lookup is still pumping messages.
        Static _Processing As Boolean

        ' Disables the form while the lookup runs so no other command can be fired during the
        ' DoEvents loops.
        Me.Enabled = False
        If Not _Processing Then
            _Processing = True
            GetRequisition()
            _Processing = False
            Me.Enabled = True
        End If

    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click, tsbClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Pads a typed number to six digits, for example "123" becomes "000123"; a blank box stays
    ''' blank.
    ''' </summary>
    Private Sub txtReqNum_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtReqNum.Validating

        If txtReqNum.Text.Trim <> "" Then
            txtReqNum.Text = txtReqNum.Text.PadLeft(6, "0"c)
        End If

    End Sub

    Private Sub txtPONumber_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtPONumber.Validating

        If txtPONumber.Text.Trim <> "" Then
            txtPONumber.Text = txtPONumber.Text.PadLeft(6, "0"c)
        End If

    End Sub

    ''' <summary>
    ''' Returns True without changes when "All" is chosen. For "Select", it requires at least one
    ''' checked row and then deletes each unchecked item from _CurrentReq by its row index.
    ''' </summary>
    Private Function validItemsSelected() As Boolean

        Dim anItemSelected As Boolean = False

        If cboItems.SelectedValue.ToString <> "S" Then
            Return True
        End If

        Try
            ' Moves focus off the grid so a checkbox still being edited is committed before the
            ' rows are read; a focus failure is ignored.
            txtReqNum.Focus()
        Catch ex As Exception

        End Try

        For X As Integer = 0 To grdMain.RowCount - 1
            If CBool(grdMain.GetCellValue(0, X)) Then anItemSelected = True
        Next

        If Not anItemSelected Then
            MsgBox("You must select at least one line item.", , "Requisition Entry")
            Return False
        End If

        ' Deletes from the last row back to the first so that removing an item does not shift the
        ' indices of rows not yet visited. Grid row X must still match item X as LoadGrid placed
        ' them.
        For X As Integer = grdMain.RowCount - 1 To 0 Step -1
            If Not CBool(grdMain.GetCellValue(0, X)) Then
                _CurrentReq.DeleteItemForCopy(X)
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Checks the copied header against the rules the editor would enforce and returns False with a
    ''' message at the first failure. It also runs the RQ and PO auto-number and vendor server
    ''' lookups, so it blocks while they run.
    ''' </summary>
    Private Function ValidAddData() As Boolean

        'check for tax %
        Try
            ' The tax check runs only when the selected fiscal year differs from the user's year;
            ' for the user's own year the copied rate is kept.
            If cboFY.SelectedValue.ToString <> UserYear Then
                Dim anEncmString As String = ""
                Try
                    Dim aKey1 As String = UserDiNo
                    Dim anENCMParms As New GlobalServerCalls.GetProgOptionRecordParms(aKey1, "PXENCM")
                    Dim aRec As GlobalServerCalls.ProgramOptionRecord

                    Me.Enabled = False
                    aRec = GlobalServerCalls.GetProgamOptionRecord(EntryPoint._MySocketProxy, anENCMParms)
                    Me.Enabled = True
                    If Not IsNothing(aRec) Then
                        ' Six characters starting at position 21 of the PXENCM option record hold
                        ' the default tax rate.
                        anEncmString = Mid(aRec.Value.Data, 21, 6)
                    End If
                Catch ex As Exception
                    Me.Enabled = True
                End Try

                Dim anOASISCheck As String = ""

                ' Splits the six characters into two whole digits and four decimals, for example
                ' "081250" becomes "08.1250" and then 8.125. If the record was not read, the
                ' string is just "." and the rate below stays 0.
                anOASISCheck = Mid(anEncmString, 1, 2) & "." & Mid(anEncmString, 3, 4)

                Dim aDblForOasisCheck As Double = 0.0

                Try
                    aDblForOasisCheck = CDbl(anOASISCheck)
                Catch ex As Exception

                End Try

                If CDbl(_CurrentReq.Tax) <> aDblForOasisCheck Then
                    MsgBox("The tax rate (" & _CurrentReq.Tax.ToString & ") differs from the current default tax rate (" & aDblForOasisCheck.ToString & "), you will need to edit the requisition first.", , "Requisition Entry")
                    ' Stores the default rate on the requisition before returning, so the editor
                    ' opens with the current rate in place.
                    _CurrentReq.Tax = aDblForOasisCheck.ToString
                    Return False
                End If

            End If
        Catch ex As Exception

        End Try

        'check for multiple sites available
        Try
            ' A remote user who has a filled site table with more than one site must choose a site
            ' in the editor.
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                If _USERSEC_PXSITE.SiteTableFilled Then
                    If _USERSEC_PXSITE.OnlyOneSite = False Then
                        MsgBox("You have multiple valid sites to choose from, you will need to edit the requisition first.", , "Requisition Entry")
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

        ' Fills _booRQAutoNumbered through a blocking server round trip before it is tested below.
        GetRQAutoNumber()

        If booRoutingEnabled Then
            MsgBox("Routing is enabled, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        If _booRQAutoNumbered = False Then
            MsgBox("The Requisition Number must be entered, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        If _USERSEC_GUIPURCH.RemoteEntryUser = False Then
            GetPOAutoNumber()
            If _booPOAutoNumbered = False Then
                MsgBox("A PO Number must be entered, you will need to edit the requisition first.", , "Requisition Entry")
                Return False
            End If
        End If

        ' The control number is required only when the server data type is "QDBI" and the user's
        ' security calls for it; both a null and a blank control number are rejected.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
            If _USERSEC_GUIPURCH.ControlNumberRequired Then
                If IsNothing(_CurrentReq.Control) Then
                    MsgBox("A control number must be entered, you will need to edit the requisition first.", , "Requisition Entry")
                    Return False
                Else
                    If _CurrentReq.Control.Trim = "" Then
                        MsgBox("A control number must be entered, you will need to edit the requisition first.", , "Requisition Entry")
                        Return False
                    End If
                End If
            End If
        End If

        ' Rejects a date at or below the picker's zero date, which is how an unset date is held.
        If _CurrentReq.RemoteDate <= TELTANORDateTimePicker2.ZERO_DATE Then
            MsgBox("A valid Date must be entered, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        If Not IsDateInFiscalYear(_CurrentReq.Year, _CurrentReq.RemoteDate) Then
            MsgBox("The date must be in the current fiscal year, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        If _CurrentReq.Vendor.Trim = "" Then
            MsgBox("A vendor must be entered, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        ' Blocking server lookup that refills _Vendor and may set _booNoVendor.
        VendorRecord()

        If _booNoVendor Then
            MsgBox("A valid vendor must be entered, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        Else
            ' The null-or-empty guard is needed because "IY".Contains("") is True, so without it a
            ' vendor with a blank Deleted flag would be rejected. With the guard, only a flag of
            ' "I" or "Y" (or "IY") is rejected.
            If Not String.IsNullOrEmpty(_Vendor.Deleted) Then
                If "IY".Contains(_Vendor.Deleted) Then
                    Try
                        MsgBox("A valid vendor must be entered, you will need to edit the requisition first.", , "Requisition Entry")
                    Catch ex As Exception
                    End Try

                    Return False
                End If
            End If
        End If

        If _CurrentReq.ShippingAddress.Trim = "" Then
            MsgBox("A shipping location must be entered, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        If _CurrentReq.Site.Trim = "" Then
            MsgBox("A site must be entered, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        ' Logon-site users may only copy a requisition for their own site.
        If _USERSEC_GUIPURCH.LogonSiteUser Then
            If UserSite <> _CurrentReq.Site Then
                MsgBox("Invalid site, you will need to edit the requisition first.", , "Requisition Entry")
                Return False
            End If
        End If

        ' For remote users without a site table, the site must match their own unless the
        ' RemoteSiteOverride setting allows otherwise.
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            If _USERSEC_PXSITE.SiteTableFilled = False Then
                If _USERSEC_PXENCD.RemoteSiteOverride = False Then
                    If UserSite <> _CurrentReq.Site Then
                        MsgBox("Invalid site, you will need to edit the requisition first.", , "Requisition Entry")
                        Return False
                    End If
                End If
            End If
        End If

        ' For remote users with a site table, the site must be one of their valid sites unless the
        ' override is set.
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            If _USERSEC_PXSITE.SiteTableFilled Then
                If _USERSEC_PXSITE.ValidSite(_CurrentReq.Site) = False Then
                    If _USERSEC_PXENCD.RemoteSiteOverride = False Then
                        MsgBox("This site is invalid for you, you will need to edit the requisition first.", , "Requisition Entry")
                        Return False
                    End If
                End If
            End If
        End If

        If _USERSEC_PXENCM.BuyerCodeRequired Then
            If _CurrentReq.Buyer.Trim = "" Then
                MsgBox("A buyer code must be entered, you will need to edit the requisition first.", , "Requisition Entry")
                Return False
            End If
        End If

        If _USERSEC_PXENCM.CommodityRequired Then
            If _CurrentReq.Commodity.Trim = "" Then
                MsgBox("A commodity must be entered, you will need to edit the requisition first.", , "Requisition Entry")
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Checks each non-blank account line on the server, requires a non-zero percentage and no
    ''' duplicate class, and requires the percentages to total exactly 100. For example, lines of 60
    ''' and 40 pass, 60 and 30 give 90 and fail as "not equal", and 60 and 50 fail as "greater
    ''' than".
    ''' </summary>
    Private Function ValidInputAccountData() As Boolean

        Dim X As Integer = 0
        Dim Y As Integer = 0
        Dim pTotal As Decimal = 0D
        Dim aValidAcctLine As Boolean = False
        Dim anAccountClass As String

        For X = 0 To UBound(_CurrentReq.AccountClassInfo)
            anAccountClass = ""
            anAccountClass = _CurrentReq.AccountClassInfo(X).AccountClass
            ' Blank account lines are skipped entirely; they are not validated and add nothing to
            ' the total.
            If anAccountClass.Trim <> "" Then
                aValidAcctLine = True
                internalAcctControl.Text = anAccountClass
                Dim ADIv As String = ""
                Dim AYRv As String = ""
                ' Converts the requisition's district and year into the two-digit forms the
                ' validator expects. If either is not numeric, this reports which one and stops;
                ' if both come back non-empty, it stops without a message.
                If Not GetDiYr2digits(_CurrentReq.District, _CurrentReq.Year, ADIv, AYRv) Then
                    If ADIv = "" Then
                        MessageBox.Show("non-numeric district number", "Validate Account 4", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ElseIf AYRv = "" Then
                        MessageBox.Show("non-numeric year", "Validate Account 4", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Return False
                End If

                Dim anAccountValidationInfo As AccountClassValidator.AccountClassFullValidationInfo

                anAccountValidationInfo = AccountClassValidator.GetAccountClassFullValidationInfo(EntryPoint._MySocketProxy, _
                                                                                             ADIv, AYRv, _
                                                                                             "PX", _
                                                                                             internalAcctControl.ClipText)

                If Not anAccountValidationInfo.IsValidAccount Then
                    MsgBox(anAccountValidationInfo.ToString, , "Requisition Entry")
                    Return False
                End If

                Dim aDec As Decimal

                Try
                    ' A percentage that cannot be converted is treated as 0 and therefore rejected
                    ' below, rather than raising an error.
                    aDec = CDec(_CurrentReq.AccountClassInfo(X).Percent)
                Catch ex As Exception
                    aDec = 0D
                End Try

                If aDec = 0D Then
                    MsgBox("Account line " & CStr(X + 1) & " does not have a percentage entered, you will need to edit the requisition first.", , "Requisition Entry")
                    Return False
                End If

                pTotal += aDec

                ' Compares this line only with the lines after it, so each pair is checked once. A
                ' blank later line can never match, because this line is non-blank.
                For Y = X + 1 To UBound(_CurrentReq.AccountClassInfo)
                    Dim aClass As String = ""
                    aClass = _CurrentReq.AccountClassInfo(Y).AccountClass
                    If anAccountClass = aClass Then
                        MsgBox("Account lines " & X + 1 & " and " & Y + 1 & " are identical, you will need to edit the requisition first.", , "Requisition Entry")
                        Return False
                    End If
                Next
            End If
        Next

        If aValidAcctLine = False Then
            MsgBox("You have no valid account lines, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        If pTotal > 100D Then
            MsgBox("Percentages are greater than 100.00%, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        If pTotal < 100D Then
            MsgBox("Percentages are not equal to 100.00%, you will need to edit the requisition first.", , "Requisition Entry")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Gate before any copy: if CanAddRequisition refuses, its CheckAddError text is shown and
    ''' neither Save nor Edit First goes on.
    ''' </summary>
    Private Function MakeCopy() As Boolean

        If Not _CurrentReq.CanAddRequisition(True, False) Then
            MsgBox(_CurrentReq.CheckAddError, , "Requisition Entry")
            Return False
        End If

        DisplayStatus("Copying requisition records..")

        ' CopyRequisition is passed False when the requisition's year is the user's current year
        ' and True for any other year.
        If _CurrentReq.Year = UserYear Then
            _CurrentReq.CopyRequisition(False)
        Else
            _CurrentReq.CopyRequisition(True)
        End If

        Return True
    End Function

    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' Looks up the requisition by district, selected year and zero-padded req/PO numbers; the rest
    ''' of the form reads the header and items from _CurrentReq after this call. The form grows to
    ''' show the grid only when "Select" is chosen and the lookup succeeds.
    ''' </summary>
    Private Sub GetRequisition()

        _haveRecords = False

        ' Pads again here because Validating may not have run, for example when Process is pressed
        ' from the toolbar; a blank box is sent as "000000".
        If _CurrentReq.RQNumberExist(UserDiNo, _
                                     cboFY.SelectedValue.ToString, _
                                     txtReqNum.Text.PadLeft(6, "0"c), _
                                     txtPONumber.Text.PadLeft(6, "0"c)) Then
            _haveRecords = True
            DisplayStatus("Requisition " & _CurrentReq.ReqNumber & " has been found.")
            If cboItems.SelectedValue.ToString = "S" Then
                Me.Size = New System.Drawing.Size(702, 342)
                Me.grdMain.Visible = True
                LoadGrid()
            Else
                Me.Size = New System.Drawing.Size(702, 189)
                Me.grdMain.Visible = False
            End If
        Else
            MsgBox("No records were found for the entered Req/PO Number.", , "Requisition Copy")
            Me.Size = New System.Drawing.Size(702, 189)
            Me.grdMain.Visible = False
        End If

        ' Refreshes Save and Edit First from the new _haveRecords value, so a failed lookup
        ' disables them again.
        EnableDisableFields()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Rebuilds the grid with one row per item of _CurrentReq, each checked by default. Column
    ''' indices 0-10 must match the order of columns set up in FormatMainGrid.
    ''' </summary>
    Private Sub LoadGrid()

        Dim aLine As Integer = -1

        grdMain.Rows.Clear()

        Try

            If Not IsNothing(_CurrentReq) Then
                For linenbr As Integer = 0 To _CurrentReq.ItemCount - 1
                    aLine = linenbr
                    ' An item that fails to load is skipped, and the remaining rows are still
                    ' added.
                    Try
                        grdMain.AddRow()
                        grdMain.SetCellValue(0, linenbr, True)
                        grdMain.SetCellValue(0, linenbr, True)

                        grdMain.SetCellValue(1, linenbr, _CurrentReq.ItemNumber(linenbr))
                        grdMain.SetCellValue(2, linenbr, _CurrentReq.ItemPrint(linenbr))
                        grdMain.SetCellValue(3, linenbr, _CurrentReq.ItemSplit(linenbr))
                        grdMain.SetCellValue(4, linenbr, _CurrentReq.ItemQuantity(linenbr))
                        grdMain.SetCellValue(5, linenbr, _CurrentReq.ItemUnit(linenbr))
                        grdMain.SetCellValue(6, linenbr, _CurrentReq.ItemUnitCost(linenbr))
                        grdMain.SetCellValue(7, linenbr, _CurrentReq.ItemTotalCost(linenbr))
                        grdMain.SetCellValue(8, linenbr, _CurrentReq.ItemTax(linenbr))
                        grdMain.SetCellValue(9, linenbr, _CurrentReq.ItemStockNumber(linenbr))
                        grdMain.SetCellValue(10, linenbr, _CurrentReq.ItemAsset(linenbr))

                    Catch ex As Exception

                    End Try

                Next
            End If
        Catch ex As Exception

        End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds the checkbox column plus ten read-only item columns. Only "Select" is editable, so
    ''' the check state is the only input the grid collects.
    ''' </summary>
    Private Sub FormatMainGrid()

        With grdMain

            ' A fixed-width font keeps the padded item values lined up in their columns.
            .GridFont = New System.Drawing.Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HeaderFont = New System.Drawing.Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

            .Editable = True
            .ReadOnly = False
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            ' Added first so it is column 0, the index read by validItemsSelected and set by
            ' LoadGrid.
            .Columns.Add(_CheckCol)
            .Columns(0).Name = "Select"
            .Columns(0).HeaderText = "Sel"
            .Columns("Select").Width = 35
            .Columns("Select").ReadOnly = False
            .Columns("Select").Visible = True
            .Columns("Select").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns.Add("Item", "Item")
            .Columns("Item").HeaderText = "Item"
            .Columns("Item").Width = 50
            .Columns("Item").ReadOnly = True
            .Columns("Item").Visible = True
            .Columns("Item").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Item").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Print", "Print")
            .Columns("Print").HeaderText = "Prt"
            .Columns("Print").Width = 35
            .Columns("Print").ReadOnly = True
            .Columns("Print").Visible = True
            .Columns("Print").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Print").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Split", "Split")
            .Columns("Split").HeaderText = "Split"
            .Columns("Split").Width = 50
            .Columns("Split").ReadOnly = True
            .Columns("Split").Visible = True
            .Columns("Split").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Split").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Qty", "Qty")
            .Columns("Qty").HeaderText = "Qty"
            .Columns("Qty").Width = 50
            .Columns("Qty").ReadOnly = True
            .Columns("Qty").Visible = True
            .Columns("Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Qty").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Unit", "Unit")
            .Columns("Unit").HeaderText = "Unit"
            .Columns("Unit").Width = 98
            .Columns("Unit").ReadOnly = True
            .Columns("Unit").Visible = True
            .Columns("Unit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Unit").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Price", "Price")
            .Columns("Price").HeaderText = "Price"
            .Columns("Price").Width = 98
            .Columns("Price").ReadOnly = True
            .Columns("Price").Visible = True
            .Columns("Price").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Price").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Cost", "Cost")
            .Columns("Cost").HeaderText = "Cost"
            .Columns("Cost").Width = 98
            .Columns("Cost").ReadOnly = True
            .Columns("Cost").Visible = True
            .Columns("Cost").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Cost").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("Tax", "Tax")
            .Columns("Tax").HeaderText = "Tax"
            .Columns("Tax").Width = 35
            .Columns("Tax").ReadOnly = True
            .Columns("Tax").Visible = True
            .Columns("Tax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Tax").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("StkNo", "StkNo")
            .Columns("StkNo").HeaderText = "Stk No"
            .Columns("StkNo").Width = 50
            .Columns("StkNo").ReadOnly = True
            .Columns("StkNo").Visible = True
            .Columns("StkNo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("StkNo").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Add("FA", "FA")
            .Columns("FA").HeaderText = "FA"
            .Columns("FA").Width = 35
            .Columns("FA").ReadOnly = True
            .Columns("FA").Visible = True
            .Columns("FA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("FA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With

    End Sub

    ''' <summary>
    ''' Enables Save and Edit First only once a requisition has been found; a global security flag
    ''' of "R" disables them regardless. Process and Close are never changed here.
    ''' </summary>
    Private Sub EnableDisableFields()

        If _haveRecords Then
            mnuReturn.Enabled = True
            tsbReturn.Enabled = True
            mnuSave.Enabled = True
            tsbSave.Enabled = True
        Else
            mnuReturn.Enabled = False
            tsbReturn.Enabled = False
            mnuSave.Enabled = False
            tsbSave.Enabled = False
        End If

        If __GlobalSecurityFlag = "R" Then
            mnuReturn.Enabled = False
            tsbReturn.Enabled = False
            mnuSave.Enabled = False
            tsbSave.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Fills both combos. Columns are added on every call, so this routine is meant to run once,
    ''' from Load.
    ''' </summary>
    Private Sub LoadDropDowns()
        Dim aRow As DataRow
        Dim aCount As Integer
        Dim anAddYr As Integer

        With _dtFY
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            ' The year is incremented before use, so the 100 keys run "95" to "99", wrap to "00"
            ' at 100, and end at "94" when aCount is 99.
            anAddYr = 94

            For aCount = 0 To 99
                anAddYr += 1
                If anAddYr = 100 Then
                    anAddYr = 0
                End If
                aRow = .NewRow
                aRow.Item("Key") = anAddYr.ToString.PadLeft(2, "0"c)
                aRow.Item("Description") = anAddYr.ToString.PadLeft(2, "0"c)
                .Rows.Add(aRow)
            Next

        End With

        'load the combo
        With cboFY
            .Clear()
            .DataSource = _dtFY
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' Preselects the user's year padded to two digits; if that cannot be set, the
                ' error is ignored and the combo keeps its default.
                .SelectedValue = UserYear.PadLeft(2, "0"c)
            Catch ex As Exception

            End Try

        End With

        With _dtItems
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            aRow = .NewRow
            aRow.Item("Key") = "A"
            aRow.Item("Description") = "All"
            .Rows.Add(aRow)
            aRow = .NewRow
            aRow.Item("Key") = "S"
            aRow.Item("Description") = "Select"
            .Rows.Add(aRow)
        End With

        'load the combo
        With cboItems
            .Clear()
            .DataSource = _dtItems
            .ValueMember = "Key"
            .DisplayMember = "Description"
        End With

    End Sub

    ''' <summary>
    ''' Sets tooltips (including the shortcut key) and images for the toolbar buttons, loading icons
    ''' by key name.
    ''' </summary>
    Private Sub SetupToolbar()

        tsbProcess.ToolTipText = "Process [F2]"
        tsbProcess.Image = TELTANORGlobal.GetTELTANORIcon("icoWORKSTATIONDOWNLOAD24").ToBitmap

        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        tsbReturn.ToolTipText = "Edit First [F3]"
        tsbReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

    End Sub

    ''' <summary>
    ''' Same icons as the toolbar so menu items and buttons look alike; also sets the form icon.
    ''' </summary>
    Private Sub SetupMenuIcons()

        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        mnuProcess.ToolTipText = "Process [F2]"
        mnuProcess.Image = TELTANORGlobal.GetTELTANORIcon("icoWORKSTATIONDOWNLOAD24").ToBitmap

        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        mnuReturn.ToolTipText = "Edit First [F3]"
        mnuReturn.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

    End Sub

    ''' <summary>
    ''' Asks the server whether PO numbers are auto-assigned for the requisition's district and
    ''' year. The answer arrives in ProcessGetPOAutoNumber as _booPOAutoNumbered; the returned array
    ''' stays Nothing, and callers use the flag instead.
    ''' </summary>
    Protected Friend Function GetPOAutoNumber() As String()

        Dim anAutoPOKey As String
        Dim anAutoPOArray() As String = Nothing

        'see if system is setup to auto-number PO's
        anAutoPOKey = _CurrentReq.District & _CurrentReq.Year
        ' The key is the district and year padded to 20 characters, with "Y" at position 8; for
        ' example, "07" and "15" give "0715" followed by three spaces, then "Y", then 12 spaces.
        anAutoPOKey = anAutoPOKey.PadRight(20, " "c)
        Mid(anAutoPOKey, 8, 1) = "Y"

        ' Waits for any other server request on the shared callback to finish before claiming the
        ' _IsProcessing flag.
        While _IsProcessing
            Application.DoEvents() 'wait for event to be turned false
        End While

        _IsProcessing = True

        ' Turns caching off and clears earlier records so the reply is not mixed with data from
        ' another request.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")

        ' Handlers are added per request; remDatabaseEventHandles removes them after an error
        ' reply or a timeout.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetPOAutoNumber 'notify me
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout 'notify me

        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        With _SearchSocket
            ' Command "04" with option "06"; ProcessGetPOAutoNumber matches on these same codes to
            ' pick out its own reply.
            .CommandInfo = New TELTANORDataStructures.ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "04", "06", "00", "Y", anAutoPOKey) 'setup the command
            .SendCommand(.TaskInfo, .CommandInfo) 'perform the action
        End With

        DisplayStatus("Query sent waiting for server..")

        'wait for the response
        While _IsProcessing
            Application.DoEvents() 'wait for event to be turned false
        End While

        Return anAutoPOArray

    End Function

    ''' <summary>
    ''' Handles replies from the shared callback, ignoring any that are not command "04" with option
    ''' "06". The status code picks the branch: "02" reads whether numbering is "AUTO", and "03",
    ''' "04" or any other code removes the handlers and clears _IsProcessing.
    ''' </summary>
    Private Sub ProcessGetPOAutoNumber(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus) 'handle the callback

        If MH.strCmd = "04" And MH.strOption = "06" Then

            Dim rSize As Integer = CInt(MH.strRec_Size)
            Dim rNumRecs As Integer = CInt(MH.strNum_Recs)
            Dim stat As String = MH.strStatus

            Select Case stat
                Case "01" 'unassigned key
                    _IsProcessing = True
                    _booPOAutoNumbered = False
                    Exit Sub
                Case "02" 'normal return
                    _IsProcessing = True
                    ' Characters 8 to 11 of the reply must read "AUTO" for PO numbers to be
                    ' auto-assigned.
                    If Mid(strInfo, 8, 4) = "AUTO" Then
                        _booPOAutoNumbered = True
                    Else
                        _booPOAutoNumbered = False
                    End If
                    Exit Sub
                Case "03"  'assigned record already locked by someone else
                    DisplayStatus("")

                    'clean up any database resources
                    Call remDatabaseEventHandles()

                    _IsProcessing = False
                    Exit Sub
                Case "04" 'server error-resend
                    DisplayStatus("")
                    'clean up any database resources
                    Call remDatabaseEventHandles()

                    _IsProcessing = False
                    Exit Sub
                Case Else
                    DisplayStatus("Unknown error ocurred..")

                    'clean up any database resources
                    Call remDatabaseEventHandles()

                    _IsProcessing = False
                    Exit Sub
            End Select
        End If

    End Sub

    ''' <summary>
    ''' The requisition-number version of GetPOAutoNumber: same wait, register, send and pump
    ''' pattern, but with command "05", option "18" and a 55-character key. The answer arrives as
    ''' _booRQAutoNumbered.
    ''' </summary>
    Protected Friend Function GetRQAutoNumber() As String()

        Dim anAutoRQKey As String = ""
        Dim anAutoRQArray() As String = Nothing

        Try
            ' Builds 55 spaces, then writes the district into positions 1-2 and the year into 3-4.
            ' The Mid statement never changes the string's length, so the key stays 55 characters
            ' long.
            anAutoRQKey = anAutoRQKey.PadRight(55, " "c)
            Mid(anAutoRQKey, 1, 2) = _CurrentReq.District
            Mid(anAutoRQKey, 3, 2) = _CurrentReq.Year
        Catch ex As Exception

        End Try

        While _IsProcessing
            Application.DoEvents() 'wait for event to be turned false
        End While

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        DisplayStatus("Registering Callback Delegate..")

        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetRQAutoNumber 'notify me
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout 'notify me

        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        With _SearchSocket
            .CommandInfo = New TELTANORDataStructures.ServerCommandInfo(EntryPoint._MySocketProxy.TaskInfo, "05", "18", "00", "Y", anAutoRQKey) 'setup the command
            .SendCommand(.TaskInfo, .CommandInfo) 'perform the action
        End With

        DisplayStatus("Query sent waiting for server..")

        'wait for the response
        While _IsProcessing
            Application.DoEvents() 'wait for event to be turned false
        End While

        Return anAutoRQArray

    End Function

    Private Sub ProcessGetRQAutoNumber(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus) 'handle the callback

        ' Filters on command "05" with option "18" so replies meant for the PO or vendor handlers
        ' are ignored.
        If MH.strCmd = "05" And MH.strOption = "18" Then

            Dim rSize As Integer = CInt(MH.strRec_Size)
            Dim rNumRecs As Integer = CInt(MH.strNum_Recs)
            Dim stat As String = MH.strStatus

            Select Case stat
                Case "01" 'unassigned key
                    _IsProcessing = True
                    _booRQAutoNumbered = False
                    Exit Sub
                Case "02" 'normal return
                    _IsProcessing = True
                    ' The RQ reply carries its "AUTO" marker at characters 9 to 12, one position
                    ' later than in the PO reply.
                    If Mid(strInfo, 9, 4) = "AUTO" Then
                        _booRQAutoNumbered = True
                    Else
                        _booRQAutoNumbered = False
                    End If
                    Exit Sub
                Case "03"  'assigned record already locked by someone else
                    DisplayStatus("")

                    'clean up any database resources
                    Call remDatabaseEventHandles()

                    _IsProcessing = False
                    Exit Sub
                Case "04" 'server error-resend
                    DisplayStatus("")
                    'clean up any database resources
                    Call remDatabaseEventHandles()

                    _IsProcessing = False
                    Exit Sub
                Case Else
                    DisplayStatus("Unknown error ocurred..")

                    'clean up any database resources
                    Call remDatabaseEventHandles()

                    _IsProcessing = False
                    Exit Sub
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Fetches the vendor record for the copied requisition into _Vendor, and _booNoVendor is set
    ''' on error replies. The returned array is not filled; ValidAddData reads the fields instead.
    ''' </summary>
    Protected Friend Function VendorRecord() As String()

        Dim aVendorKey As String
        Dim aVendorArray() As String = Nothing

        aVendorKey = ""

        Try
            ' Builds an 8-character key: the district at positions 1-2 and the vendor code at 3-8.
            ' A shorter code, such as "ABC", only overwrites positions 3-5 and leaves the rest as
            ' spaces.
            aVendorKey = aVendorKey.PadRight(8, " "c)
            Mid(aVendorKey, 1, 2) = UserDiNo
            Mid(aVendorKey, 3, 6) = _CurrentReq.Vendor
        Catch ex As Exception

        End Try

        ' A non-numeric district stops the lookup before any request is sent, so _Vendor and
        ' _booNoVendor keep whatever values they already had.
        If Not IsNumeric(Mid(aVendorKey, 1, 2)) Then
            Return aVendorArray
        End If

        While _IsProcessing
            Application.DoEvents() 'wait for event to be turned false
        End While

        _IsProcessing = True

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False

        ' Resets _Vendor before sending, so a reply with no records leaves a blank record rather
        ' than the previous vendor.
        _Vendor = New TELTANORSystem.Databases.GLDSYS.VENDOR("Initialize")

        DisplayStatus("Registering Callback Delegate..")

        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessVendorRecord 'notify me
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout 'notify me

        DisplayStatus("Sending query to server..")

        _SearchSocket = EntryPoint._MySocketProxy
        ' The vendor lookup uses a different task ("GLD") from the auto-number lookups ("GLPXCM").
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLD", "GENERAL")

        With _SearchSocket
            .CommandInfo = New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "50", "21", "00", "N", aVendorKey) 'setup the command
            .SendCommand(.TaskInfo, .CommandInfo) 'perform the action
        End With

        DisplayStatus("Query sent waiting for server..")

        'wait for the response
        While _IsProcessing
            Application.DoEvents() 'wait for event to be turned false
        End While

        Return aVendorArray

    End Function

    Private Sub ProcessVendorRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus) 'handle the callback

        If MH.strCmd = "50" And MH.strOption = "21" Then

            Dim rSize As Integer = CInt(MH.strRec_Size)
            Dim rNumRecs As Integer = CInt(MH.strNum_Recs)
            Dim stat As String = MH.strStatus

            Select Case stat
                Case "01" 'unassigned key
                    _IsProcessing = True
                    _booNoVendor = False
                    Exit Sub
                Case "02" 'normal return
                    _IsProcessing = True
                    ' Parses the record only when the server reports at least one record; the
                    ' parse uses the server data type to decide the layout.
                    If rNumRecs > 0 Then
                        _Vendor = _Vendor.FromString(strInfo, EntryPoint._MySocketProxy.ServerDataType)
                    End If
                    Exit Sub
                Case "03"  'assigned record already locked by someone else
                    DisplayStatus("")

                    'clean up any database resources
                    Call remDatabaseEventHandles()

                    _IsProcessing = False
                    Exit Sub
                Case "04" 'server error-resend
                    DisplayStatus("")

                    'clean up any database resources
                    Call remDatabaseEventHandles()

                    _IsProcessing = False
                    _booNoVendor = True
                    Exit Sub
                Case Else
                    DisplayStatus("Unknown error ocurred..")

                    'clean up any database resources
                    Call remDatabaseEventHandles()

                    _IsProcessing = False
                    _booNoVendor = True
                    Exit Sub
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Detaches every handler this form may have registered. Removing a handler that was never
    ''' added has no effect, so this one routine serves all three lookups, and each removal is
    ''' wrapped on its own so one failure does not skip the rest.
    ''' </summary>
    Private Sub remDatabaseEventHandles()

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetRQAutoNumber
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessGetPOAutoNumber
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessVendorRecord
        Catch ex As Exception
        End Try

        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Called by the callback object when the server does not answer: it detaches the handlers and
    ''' clears _IsProcessing so the waiting loop in the current lookup ends, then closes any
    ''' progress display.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        'clean up any database resources
        Call remDatabaseEventHandles()

        _IsProcessing = False
        Try
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception
            'do nothing
        End Try

    End Sub

End Class
