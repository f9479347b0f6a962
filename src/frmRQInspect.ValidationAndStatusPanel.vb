' Validates the requisition entry form and draws its status strip. ValidChangeData checks the
' header fields and ValidDraftData checks the requisition number. ValidInputAccountData checks the
' account grid and then copies its rows into CurrentReq. Each check stops at the first failure: it
' shows a message box, moves focus to the failing control where it can, and returns False.
' setUpStatusStrips builds _SSManager and hooks PaintMessagePanel to its message panel, which then
' draws fiscal year, requisition, PO and vendor text from CurrentReq and _Vendor on every repaint.
' ClearOverride turns off _booOverrideMode and resets the mode panel text that PaintMessagePanel
' extends while override is on.
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the header rules in a fixed order and returns True only when every rule passes. The
    ''' order matters because later steps rely on earlier ones, for example the vendor lookup runs
    ''' only after a blank vendor has been rejected.
    ''' </summary>
    Private Function ValidChangeData() As Boolean

        ' Exceptions from Focus are ignored here and in every later Focus call, so a failure to
        ' move focus never changes the result.
        Try
            txtReqNum.Focus()
        Catch ex As Exception
        End Try
        ' Both control number rules run only when the server data type, trimmed, is exactly
        ' "QDBI". Any other type skips them.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
            If _USERSEC_GUIPURCH.ControlNumberRequired Then
                If DirectCast(txtControl, TextBox).Text.Trim = "" Then
                    MsgBox("A control number must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Try
                        txtControl.Focus()
                    Catch ex As Exception
                    End Try
                    Return False
                End If
            End If
            ' Uniqueness is checked only for a non-blank control number. A blank one has already
            ' been refused above when a control number is required.
            If _USERSEC_GUIPURCH.ControlNumberMustBeUnique Then
                If Not DirectCast(txtControl, TextBox).Text.Trim = "" Then
                    Dim ctrlInfo As New GlobalServerCalls.ControlNumberData
                    With ctrlInfo
                        .ControlNumber = DirectCast(txtControl, TextBox).Text.ToString
                        .RequistionNumber = DirectCast(txtReqNum, TextBox).Text.ToString
                    End With
                    ' The server check gets both the control number and the requisition number. On
                    ' failure the message shown is the DBError text written back into the same
                    ' ctrlInfo object.
                    If Not GlobalServerCalls.ValidControlNumber(ctrlInfo) Then
                        MsgBox(ctrlInfo.DBError, MsgBoxStyle.OkOnly, "Requisition Entry")
                        Try
                            txtControl.Focus()
                        Catch ex As Exception
                        End Try
                        Return False
                    End If
                End If
            End If
        End If
        ' A date at or before ZERO_DATE counts as not entered.
        If dtpRemoteDate.DateOnScreen <= TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE Then
            MsgBox("A valid Date must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Try
                dtpRemoteDate.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        ' The fiscal year checked is CurrentReq.Year, not the year of the date on screen.
        If Not IsDateInFiscalYear(CurrentReq.Year, dtpRemoteDate.DateOnScreen) Then
            MsgBox("The date must be in the current fiscal year.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Try
                dtpRemoteDate.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        ' A blank vendor is refused here, before VendorRecord runs, so the lookup only ever sees
        ' non-blank text.
        If DirectCast(txtVendor, TextBox).Text.Trim = "" Then
            MsgBox("A vendor must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Try
                txtVendor.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        ' The next two checks read _booNoVendor and _Vendor right after this call, so it must stay
        ' ahead of them.
        VendorRecord()
        If _booNoVendor Then
            Try
                MsgBox("A valid vendor must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                DirectCast(txtVendor, TextBox).Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        ' The empty check matters because Contains returns True for an empty string. Without it a
        ' blank Deleted flag would be refused.
        If Not String.IsNullOrEmpty(_Vendor.Deleted) Then
            ' The flag is refused when it is a substring of "IY", so "I", "Y" and "IY" all count
            ' as deleted while "N" passes.
            If "IY".Contains(_Vendor.Deleted) Then
                Try
                    MsgBox("The Vendor is not valid, it is deleted.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    DirectCast(txtVendor, TextBox).Focus()
                Catch ex As Exception
                End Try
                Return False
            End If
        End If
        Dim strShipLoc As String = ""
        Try
            ' If SelectedValue is Nothing, ToString throws, the exception is swallowed, and
            ' strShipLoc stays "". The blank check below then refuses it.
            strShipLoc = CType(cboShipLoc, ComboBox).SelectedValue.ToString
        Catch ex As Exception
        End Try
        If strShipLoc.Trim = "" Then
            MsgBox("A shipping location must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Try
                cboShipLoc.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        ' The released flag rule applies only to non-remote requisitions entered by a
        ' NotApprovalUser, and only the value "Y" is refused.
        If Not CurrentReq.IsRemoteRequisition Then
            If _USERSEC_GUIPURCH.NotApprovalUser Then
                Dim strReleased As String = ""
                Try
                    strReleased = CType(cboReleased, ComboBox).SelectedValue.ToString
                Catch ex As Exception
                End Try
                If strReleased.ToString.Trim = "Y" Then
                    MsgBox("You cannot set the released for processing flag to yes (Use:  no).", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Try
                        cboReleased.Focus()
                    Catch ex As Exception
                    End Try
                    Return False
                End If
            End If
        End If
        ' SiteRequired decides both where the site is read from (the combo box or the text box)
        ' and which of the two controls receives focus on any site failure below.
        Dim strSite As String = ""
        Try
            If _USERSEC_PXENCM.SiteRequired Then
                strSite = CType(cboSite, ComboBox).SelectedValue.ToString.Trim
            Else
                strSite = txtSite.Text.Trim
            End If
        Catch ex As Exception
        End Try
        If strSite.Trim = "" Then
            MsgBox("A site must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Try
                If _USERSEC_PXENCM.SiteRequired Then
                    cboSite.Focus()
                Else
                    txtSite.Focus()
                End If
            Catch ex As Exception
            End Try
            Return False
        End If
        If _USERSEC_GUIPURCH.LogonSiteUser Then
            ' The comparison uses the trimmed site against TELTANORClass.UserSite as it stands, so
            ' the two must match exactly.
            If Not TELTANORClass.UserSite = strSite Then
                MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    If _USERSEC_PXENCM.SiteRequired Then
                        cboSite.Focus()
                    Else
                        txtSite.Focus()
                    End If
                Catch ex As Exception
                End Try
                Return False
            End If
        End If
        ' For remote entry users the rule depends on the site table. If it is not filled, the site
        ' must equal the user's site; if it is filled, ValidSite must accept the site. In both
        ' cases RemoteSiteOverride skips the check.
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            If Not _USERSEC_PXSITE.SiteTableFilled Then
                If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                    If Not TELTANORClass.UserSite = strSite Then
                        MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Requisition Entry")
                        Try
                            If _USERSEC_PXENCM.SiteRequired Then
                                cboSite.Focus()
                            Else
                                txtSite.Focus()
                            End If
                        Catch ex As Exception
                        End Try
                        Return False
                    End If
                End If
            Else
                If Not _USERSEC_PXSITE.ValidSite(strSite) Then
                    If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                        MsgBox("This site is invalid for you.", MsgBoxStyle.OkOnly, "Requisition Entry")
                        Try
                            If _USERSEC_PXENCM.SiteRequired Then
                                cboSite.Focus()
                            Else
                                txtSite.Focus()
                            End If
                        Catch ex As Exception
                        End Try
                        Return False
                    End If
                End If
            End If
        End If
        Dim strBuyer As String = ""
        Try
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                strBuyer = CType(cboBuyer, ComboBox).SelectedValue.ToString
            Else
                strBuyer = txtBuyer.Text
            End If
        Catch ex As Exception
        End Try
        ' A blank buyer fails only when BuyerCodeRequired. When it is not required, the text box
        ' value is read but never checked.
        If strBuyer.Trim = "" Then
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                MsgBox("A buyer code must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    cboBuyer.Focus()
                Catch ex As Exception
                End Try
                Return False
            End If
        End If
        Dim strCommodity As String = ""
        Try
            strCommodity = CType(cboCommodity, ComboBox).SelectedValue.ToString
        Catch ex As Exception
        End Try
        ' The commodity is always read from the combo box. A blank value is refused only when
        ' CommodityRequired is set.
        If strCommodity.Trim = "" Then
            If _USERSEC_PXENCM.CommodityRequired Then
                MsgBox("A commodity must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    cboCommodity.Focus()
                Catch ex As Exception
                End Try
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' When requisitions are auto-numbered, both checks are skipped and the function returns True.
    ''' </summary>
    Private Function ValidDraftData() As Boolean
        Try
            txtReqNum.Focus()
        Catch ex As Exception
        End Try
        If Not _booRQAutoNumbered Then
            If txtReqNum.Text.Trim = "" Then
                MsgBox("The Requisition Number must be entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    txtReqNum.Focus()
                Catch ex As Exception
                End Try
                Return False
            End If
        End If
        If Not _booRQAutoNumbered Then
            ' The number is left-padded to six digits before ValidRQNumber runs, for example "42"
            ' becomes "000042". The padded text stays in the box even if validation then fails,
            ' and text of six or more characters is left unchanged.
            txtReqNum.Text = txtReqNum.Text.PadLeft(6, "0"c)
            If Not ValidRQNumber() Then
                MsgBox("The entered Requisition Number is not valid.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Try
                    txtReqNum.Focus()
                Catch ex As Exception
                End Try
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Grid column 2 holds the account, column 3 the percentage and column 4 the budget balance.
    ''' AsDraft only relaxes the empty-grid rule; it does not relax the rule that present accounts
    ''' must total 100.
    ''' </summary>
    Private Function ValidInputAccountData(ByVal AsDraft As Boolean) As Boolean

        Dim intRow As Integer = 0
        Dim decPrcntAmt As Decimal = 0
        Dim booDataFound As Boolean = False

        ' internalAcctControl is used as a scratch control: grid text is assigned to it so
        ' ClipText yields the unformatted account and FormattedText the display form.
        SetUpAccountLookup(internalAcctControl, False)
        For intRow = 0 To grdMain.RowCount - 1
            DisplayStatus("Validating account " & (intRow + 1) & " of " & grdMain.RowCount & ".")
            Dim strAccount As String = ""
            internalAcctControl.Text = CType(grdMain.GetCellValue(2, intRow), String)
            strAccount = internalAcctControl.ClipText
            ' Blank account rows are skipped entirely. They add nothing to the percentage total
            ' and never match in the duplicate scan.
            If strAccount.Trim <> "" Then
                booDataFound = True
                ' The control is switched to data-entry setup for the current district before the
                ' account is reassigned, so the validator receives ClipText formed under that
                ' setup.
                SetUpAccountDataEntry(internalAcctControl, CurrentDistRecord)
                internalAcctControl.Text = strAccount

                Dim vr As AccountClassValidator.AccountClassFullValidationInfo = AccountClassValidator.GetAccountClassFullValidationInfo(
                                   EntryPoint._MySocketProxy, CurrentDistRecord, "PX", internalAcctControl.ClipText)

                If Not vr.IsValidAccount Then
                    MsgBox(vr.ToString, MsgBoxStyle.OkOnly, "Requisition Entry")
                    Return False
                End If
                Dim decPrcnt As Decimal
                ' A percentage that is empty or will not convert becomes 0, and the next check
                ' refuses it.
                Try
                    decPrcnt = CDec(grdMain.GetCellValue(3, intRow))
                Catch ex As Exception
                    decPrcnt = 0
                End Try
                If decPrcnt = 0 Then
                    MsgBox("Account line " & (intRow + 1) & " does not have a percentage entered.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Return False
                End If
                decPrcntAmt += decPrcnt
                Dim intSearchRow As Integer = 0
                If intRow + 1 <= grdMain.RowCount - 1 Then
                    For intSearchRow = intRow + 1 To grdMain.RowCount - 1
                        Dim strSearchAcct As String = ""
                        SetUpAccountLookup(internalAcctControl, False)
                        internalAcctControl.Text = CType(grdMain.GetCellValue(2, intSearchRow), String)
                        strSearchAcct = internalAcctControl.ClipText
                        If strAccount = strSearchAcct Then
                            MsgBox("Account lines " & intRow + 1 & " and " & intSearchRow + 1 & " are identical.", MsgBoxStyle.OkOnly, "Requisition Entry")
                            Return False
                        End If
                    Next
                End If
            End If
        Next
        DisplayStatus("")
        Dim booContinue As Boolean = False
        ' booContinue allows an empty grid in four cases: remote entry users allowed to work
        ' without accounts in MODIFY mode, requisitions that need no accounts in ADD mode, drafts
        ' in ADD mode when entry without accounts is allowed, and any call with AsDraft.
        If _USERSEC_GUIPURCH.RemoteEntryUser AndAlso _USERSEC_PXENCD.AllowEntryWOAccounts AndAlso Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.MODIFY Then
            booContinue = True
        End If
        If Not CurrentReq.MustHaveAccounts AndAlso Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD Then
            If Not booDataFound Then
                booContinue = True
            End If
        End If
        If CurrentReq.IsADraft AndAlso Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD Then
            If _USERSEC_PXENCD.AllowEntryWOAccounts Then
                If Not booDataFound Then
                    booContinue = True
                End If
            End If
        End If
        If AsDraft Then
            booContinue = True
        End If
        ' An empty grid fails here unless one of the booContinue cases applies.
        If Not booDataFound AndAlso Not booContinue Then
            MsgBox("You have no valid account lines.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Return False
        End If
        ' Together with the next check, any grid holding at least one account must total exactly
        ' 100. For example, 60 + 30 = 90 is refused even when booContinue is True. An empty grid
        ' that passed above totals 0 and gets through both checks.
        If decPrcntAmt <> 100 AndAlso Not booContinue Then
            MsgBox("Percentages are not equal to 100.00%.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Return False
        End If
        If decPrcntAmt <> 100 AndAlso booDataFound Then
            MsgBox("Percentages are not equal to 100.00%.", MsgBoxStyle.OkOnly, "Requisition Entry")
            Return False
        End If
        ' All three columns are strings. Only rows with a non-blank account are copied, and the
        ' account is stored in its formatted form.
        Dim dt As New DataTable
        With dt
            .Clear()
            .Columns.Add("Account", System.Type.GetType("System.String"))
            .Columns.Add("Percent", System.Type.GetType("System.String"))
            .Columns.Add("Budget Balance", System.Type.GetType("System.String"))
        End With
        SetUpAccountLookup(internalAcctControl, False)
        For intRow = 0 To grdMain.RowCount - 1
            internalAcctControl.Text = CType(grdMain.GetCellValue(2, intRow), String)
            If internalAcctControl.ClipText.Trim <> "" Then
                Dim newrw As DataRow = dt.NewRow()
                newrw("Account") = internalAcctControl.FormattedText
                newrw("Percent") = grdMain.GetCellValue(3, intRow)
                newrw("Budget Balance") = grdMain.GetCellValue(4, intRow)
                dt.Rows.Add(newrw)
            End If
        Next
        ' When the grid is empty, CurrentReq.AccountClassDataTable is left as it was rather than
        ' replaced with an empty table.
        If dt.Rows.Count > 0 Then
            CurrentReq.AccountClassDataTable = dt

        End If
        Return True
    End Function

    ''' <summary>
    ''' _tslEmployee becomes the manager's message panel, and PaintMessagePanel draws over it. This
    ''' setup has to run before the first repaint, because the paint handler uses both _SSManager
    ''' and _tslEmployee.
    ''' </summary>
    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.SHOW, Mode)
        Me._tslEmployee = Me._SSManager.MessagePanel
        _SSManager.setUsersecString(StatusStripDisplayLine())
        AddHandler Me._tslEmployee.Paint, AddressOf PaintMessagePanel
        ssStatus.BringToFront()
    End Sub

    ''' <summary>
    ''' In TRANSMIT mode all four strings stay blank, so only the light blue background is drawn.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bg As New Color
        bg = Color.LightBlue
        Dim bgbrush As New SolidBrush(bg)
        Dim stringForeColor As New Color
        stringForeColor = Color.Black
        Dim MysolidBrush As New SolidBrush(stringForeColor)
        Dim MyRect As Rectangle
        Dim strYear As String = ""
        Dim strRequision As String = ""
        Dim strContract As String = ""
        Dim strNote As String = ""
        If Not Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.TRANSMIT Then
            Try
                ' Nothing is built until CurrentReq has a requisition number. An exception partway
                ' through is swallowed, leaving any strings already filled in place.
                If Not IsNothing(CurrentReq.ReqNumber) Then
                    strYear = "FY: " & CurrentReq.Year
                    strRequision = "RQ: " & CurrentReq.ReqNumber
                    If IsNothing(CurrentReq.PONumber) Then
                        strContract = "PO: n/a"
                    Else
                        ' A PO number of "000000" is shown as "PO: n/a", the same as a missing
                        ' one.
                        If Not CurrentReq.PONumber.Trim = "000000" Then
                            strContract = "PO: " & CurrentReq.PONumber
                        Else
                            strContract = "PO: n/a"
                        End If
                    End If
                    strNote = "VE: " & CurrentReq.Vendor & "/" & CurrentReq.VendorAddrNumber
                    strNote &= "  " & _Vendor.Name
                    ' Each repaint also stores the vendor text on CurrentReq as
                    ' DisplayVendorString.
                    CurrentReq.DisplayVendorString = strNote
                End If
            Catch ex As Exception
            End Try
        End If
        With _tslEmployee
            MyRect = .ContentRectangle
            e.Graphics.FillRectangle(bgbrush, MyRect)
        End With
        bgbrush.Dispose()
        Dim yearSize As SizeF = e.Graphics.MeasureString(strYear, _tslEmployee.Font)
        Dim conSize As SizeF = e.Graphics.MeasureString(strContract, _tslEmployee.Font)
        Dim reqSize As SizeF = e.Graphics.MeasureString(strRequision, _tslEmployee.Font)
        Dim noteSize As SizeF = e.Graphics.MeasureString(strNote, _tslEmployee.Font)
        ' The segments are drawn left to right, starting 5 pixels in with a 4-pixel gap after
        ' each, and each is centred vertically. For example, a 22-pixel-high panel with
        ' 14-pixel-high text gives y = 4.
        Dim pos As Single = 5.0F
        e.Graphics.DrawString(strYear, _tslEmployee.Font, MysolidBrush, pos, (MyRect.Height - yearSize.Height) / 2)
        pos += yearSize.Width + 4.0F
        e.Graphics.DrawString(strRequision, _tslEmployee.Font, MysolidBrush, pos, (MyRect.Height - reqSize.Height) / 2)
        pos += reqSize.Width + 4.0F
        e.Graphics.DrawString(strContract, _tslEmployee.Font, MysolidBrush, pos, (MyRect.Height - conSize.Height) / 2)
        pos += conSize.Width + 4.0F
        e.Graphics.DrawString(strNote, _tslEmployee.Font, MysolidBrush, pos, (MyRect.Height - noteSize.Height) / 2)
        MysolidBrush.Dispose()
        ' The form caption is rebuilt on every repaint. While override is on, the mode panel shows
        ' the mode name followed by " - Override Mode".
        CoreRoutines.SetupFormCaption(Me, "Requisition Entry", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        If _booOverrideMode Then
            _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
        End If
    End Sub

    ''' <summary>
    ''' Reverses override mode: clears the flag, re-enables the override password menu and resets
    ''' the mode panel to the plain mode name. Exceptions are ignored, for example when _SSManager
    ''' has not been created yet.
    ''' </summary>
    Private Sub ClearOverride()
        Try
            _booOverrideMode = False
            Me.mnuOverridePassword.Enabled = True
            _SSManager.DataAccessModePanel.Text = _Mode.ToString & ""
        Catch ex As Exception
        End Try
    End Sub

End Class
