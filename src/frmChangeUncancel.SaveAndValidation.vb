' Holds the uncancel save, the field checks for the change form, and the setup of the status
' strip, toolbar and menu images. SaveData rejects the request unless the Cancel combo is "Y" and
' the PO is really cancelled. It then needs XORecordSentToServer to succeed before
' ChangeOrderUncancelled runs, and only a successful uncancel sets booUpdateOnReturn, clears
' _IsDirty and closes the form. ValidChangeData runs its checks in a fixed order and stops at the
' first failure, showing a message and focusing the control at fault. setUpStatusStrips creates
' _SSManager and routes the Paint event of its message panel, kept in _tslEmployee, to
' PaintMessagePanel, which draws a summary of CurrentCO.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.MiscellaneousEnumerations
Imports TELTANORSystem.Controls
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangeUncancel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each rejection below shows a message, tries to focus a control and exits before any data is
    ''' sent, so the form stays open with its state unchanged.
    ''' </summary>
    Private Sub SaveData(ByVal booSaveAndReturn As Boolean)

        ' The user has to confirm by choosing "Y". Any other value stops the save before the
        ' cancelled state of the PO is even looked at.
        If cboCancel.SelectedValue.ToString <> "Y" Then
            MsgBox("You must select Yes before the uncancel can be performed.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
            ' Focus calls are wrapped in Try throughout the file, so a failure to focus can never
            ' turn a rejection into an unhandled error.
            Try
                Me.cboCancel.Focus()
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        'This request sometimes comes in with a blank req number....
        If CurrentCO.ReqNumber = "000000" Or CurrentCO.ReqNumber.Trim = "" Then
            If Not CurrentCO.HistoryShowsCanceled Then
                MsgBox("This PO has not been cancelled.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                Try
                    Me.cboCancel.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            End If
        Else
            If CurrentCO.POIsCancelled = False Then
                MsgBox("This PO has not been cancelled.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                Try
                    Me.cboCancel.Focus()
                Catch ex As Exception
                End Try
                Exit Sub
            End If
        End If

        ' The record has to reach the server first. If XORecordSentToServer returns False,
        ' ChangeOrderUncancelled is never called and only the status text changes.
        If Not CurrentCO.XORecordSentToServer() Then
            DisplayStatus("Update failed.")
            Exit Sub
        End If

        ' The text of txtCancelDesc goes to the uncancel call. _IsDirty is cleared before Close,
        ' so the form is no longer marked as changed when it closes.
        If CurrentCO.ChangeOrderUncancelled(Me.txtCancelDesc.Text) = True Then
            booUpdateOnReturn = True
            DisplayStatus("Update successful.")
            _IsDirty = False
            Me.Close()
        Else
            ' On failure the form stays open and booUpdateOnReturn and _IsDirty keep their values,
            ' so the user can retry.
            DisplayStatus("Update failed.")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns True only if every check passes. The order is: control number, date, fiscal year,
    ''' vendor present, vendor lookup, ship location, site, site permission, buyer, and commodity.
    ''' </summary>
    Private Function ValidChangeData() As Boolean

        Try
            Me.txtReqNum.Focus()
        Catch ex As Exception
        End Try
        ' The control number is checked only when both conditions hold: the server data type,
        ' trimmed, is "QDBI", and the user's security requires a control number.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
            If _USERSEC_GUIPURCH.ControlNumberRequired Then
                If Me.txtControl.Text.Trim = "" Then
                    MsgBox("A control number must be entered.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                    Try
                        Me.txtControl.Focus()
                    Catch ex As Exception
                    End Try
                    Return False
                End If
            End If
        End If

        ' Any date at or before ZERO_DATE counts as no date entered.
        If Me.dtpRemoteDate.DateOnScreen <= TELTANORDateTimePicker2.ZERO_DATE Then
            MsgBox("A valid Date must be entered.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
            Try
                Me.dtpRemoteDate.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If

        ' The date is tested against the fiscal year stored on the change order, CurrentCO.Year,
        ' rather than against today's date.
        If Not IsDateInFiscalYear(CurrentCO.Year, dtpRemoteDate.DateOnScreen) Then
            MsgBox("The date must be in the current fiscal year.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
            Try
                Me.dtpRemoteDate.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If

        If Me.txtVendor.Text.Trim = "" Then
            MsgBox("A vendor must be entered.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
            Try
                Me.txtVendor.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If

        ' _booNoVendor is read right after this call, so the lookup done by VendorRecord decides
        ' the next check. A vendor code that is present but unknown fails here.
        Call VendorRecord()

        If _booNoVendor = True Then
            Try
                MsgBox("A valid vendor must be entered.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                Me.txtVendor.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If

        Dim strShipLoc As String
        strShipLoc = ""
        ' Calling ToString on a SelectedValue of Nothing throws. The Try then leaves strShipLoc
        ' empty, so an unselected combo is reported as a missing location instead of raising an
        ' error.
        Try
            strShipLoc = Me.cboShipLoc.SelectedValue.ToString
        Catch ex As Exception
        End Try
        If strShipLoc.Trim = "" Then
            MsgBox("A shipping location must be entered.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
            Try
                Me.cboShipLoc.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If

        'Check the site
        Dim strSite As String
        strSite = ""
        ' When a site is required it comes from the combo, otherwise from the free-text box. Any
        ' exception leaves it empty, and the blank check then rejects it.
        Try
            If _USERSEC_PXENCM.SiteRequired Then
                strSite = Me.cboSite.SelectedValue.ToString.Trim
            Else
                strSite = Me.txtSite.Text.Trim
            End If
        Catch ex As Exception
        End Try
        If strSite.Trim = "" Then
            MsgBox("A site must be entered.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
            Try
                If _USERSEC_PXENCM.SiteRequired Then
                    Me.cboSite.Focus()
                Else
                    Me.txtSite.Focus()
                End If
            Catch ex As Exception
            End Try
            Return False
        End If
        ' Logon site users may enter only their own site. The test is an exact string comparison
        ' of UserSite against the trimmed site.
        If _USERSEC_GUIPURCH.LogonSiteUser = True Then
            If UserSite <> strSite Then
                MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                Try
                    If _USERSEC_PXENCM.SiteRequired Then
                        Me.cboSite.Focus()
                    Else
                        Me.txtSite.Focus()
                    End If
                Catch ex As Exception
                End Try
                Return False
            End If
        End If
        ' For remote entry users, an unfilled site table falls back to the own-site comparison,
        ' and a filled table requires ValidSite. RemoteSiteOverride skips either test. Example:
        ' the table is filled, ValidSite returns False and there is no override, so the result is
        ' "This site is invalid for you."
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            If Not _USERSEC_PXSITE.SiteTableFilled Then
                If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                    If UserSite <> strSite Then
                        MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                        Try
                            If _USERSEC_PXENCM.SiteRequired Then
                                Me.cboSite.Focus()
                            Else
                                Me.txtSite.Focus()
                            End If
                        Catch ex As Exception
                        End Try
                        Return False
                    End If
                End If
            Else
                If _USERSEC_PXSITE.ValidSite(strSite) = False Then
                    If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                        MsgBox("This site is invalid for you.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                        Try
                            If _USERSEC_PXENCM.SiteRequired Then
                                Me.cboSite.Focus()
                            Else
                                Me.txtSite.Focus()
                            End If
                        Catch ex As Exception
                        End Try
                        Return False
                    End If
                End If
            End If
        End If

        'Check buyer code
        Dim strBuyer As String
        strBuyer = ""
        Try
            ' When a buyer code is not required it is read from free text. A blank buyer is then
            ' accepted, because the blank check below rejects only when a buyer code is required.
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                strBuyer = Me.cboBuyer.SelectedValue.ToString
            Else
                strBuyer = Me.txtBuyer.Text
            End If
        Catch ex As Exception
        End Try
        If strBuyer.Trim = "" Then
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                MsgBox("A buyer code must be entered.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                Try
                    Me.cboBuyer.Focus()
                Catch ex As Exception
                End Try
                Return False
            End If
        End If

        'Check commodity code
        Dim strCommodity As String
        strCommodity = ""
        Try
            ' The commodity is always read from the combo. A missing selection ends up blank, and
            ' blank fails only when the user's security marks commodity as required.
            strCommodity = Me.cboCommodity.SelectedValue.ToString
        Catch ex As Exception
        End Try
        If strCommodity.Trim = "" Then
            If _USERSEC_PXENCM.CommodityRequired Then
                MsgBox("A commodity must be entered.", MsgBoxStyle.OkOnly, "Change PO Uncancel")
                Try
                    Me.cboCommodity.Focus()
                Catch ex As Exception
                End Try
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Must run before the message panel paints, because PaintMessagePanel uses both _tslEmployee
    ''' and _SSManager. The manager gets the form's current Mode along with the NoVersions status
    ''' strip mode.
    ''' </summary>
    Private Sub setUpStatusStrips()

        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips( _
                True, _
                True, _
                True, _
                False, _
                True, _
                True, _
                True, _
                True, _
                True, _
                TELTANOREnumerations.TELTANORStatusStripMode.NoVersions, _
                Me.Mode)

        _tslEmployee = _SSManager.MessagePanel
        ' The message panel's content is drawn entirely by PaintMessagePanel, not taken from its
        ' Text.
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel

        ' Brings the status strip to the front of the form's z-order, so other controls cannot
        ' cover it.
        Me.ssStatus.BringToFront()

    End Sub

    ''' <summary>
    ''' Builds up to four labels (FY, RQ, PO, VE) from CurrentCO, fills the panel light blue and
    ''' draws the labels left to right. In ADD_MODE every label stays empty, so only the background
    ''' is painted.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim color As New System.Drawing.Color
        color = Color.LightBlue
        Dim brush As New System.Drawing.SolidBrush(color)
        Dim colortext As New System.Drawing.Color
        colortext = Color.Black
        Dim brushtext As New System.Drawing.SolidBrush(colortext)
        Dim rectangle As System.Drawing.Rectangle

        Dim strFY As String = ""
        Dim strPO As String = ""
        Dim strReq As String = ""
        Dim strVendor As String = ""

        If Me.Mode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
            ' An exception while building the labels keeps the ones already set and leaves the
            ' rest empty, so painting still finishes.
            Try
                If CurrentCO.ReqNumber = "000000" Or CurrentCO.ReqNumber.Trim = "" Then
                    ' A PO with no requisition is labelled only when AllowPOOnly is set. Its PO
                    ' number is POCOPONumber and its vendor comes from ChangeInfo. Without
                    ' AllowPOOnly all four labels stay blank.
                    If _USERSEC_POCO.AllowPOOnly Then
                        strFY = "FY: " & CurrentCO.Year
                        strReq = "RQ: n/a"
                        strPO = "PO: " & CurrentCO.POCOPONumber
                        strVendor = "VE: " & CurrentCO.ChangeInfo.Vendor
                        strVendor &= "  " & CurrentCO.ChangeInfo.VendorDesc
                        ' Each repaint also stores the vendor label back into
                        ' CurrentCO.DisplayVendorString.
                        CurrentCO.DisplayVendorString = strVendor
                    End If
                Else
                    If Not IsNothing(CurrentCO.ReqNumber) Then
                        strFY = "FY: " & CurrentCO.Year
                        strReq = "RQ: " & CurrentCO.ReqNumber
                        ' A PO number of "000000" means no PO number is assigned, and it is shown
                        ' as "PO: n/a".
                        If CurrentCO.PONumber.Trim <> "000000" Then
                            strPO = "PO: " & CurrentCO.PONumber
                        Else
                            strPO = "PO: n/a"
                        End If
                        strVendor = "VE: " & CurrentCO.Vendor & "/" & CurrentCO.VendorAddrNumber
                        strVendor &= "  " & _Vendor.Name
                        CurrentCO.DisplayVendorString = strVendor
                    End If
                End If
            Catch ex As Exception
            End Try
        End If

        With Me._tslEmployee
            rectangle = .ContentRectangle
            e.Graphics.FillRectangle(brush, rectangle)
        End With
        Dim sizeFY As SizeF = e.Graphics.MeasureString(strFY, _tslEmployee.Font)
        Dim sizeRQ As SizeF = e.Graphics.MeasureString(strReq, _tslEmployee.Font)
        Dim sizePO As SizeF = e.Graphics.MeasureString(strPO, _tslEmployee.Font)
        Dim sizeVE As SizeF = e.Graphics.MeasureString(strVendor, _tslEmployee.Font)
        ' x starts at 5, and each label begins after the previous label's width plus a 4-pixel
        ' gap. Example: an FY label 40 wide puts RQ at x 49. Each y centres the text, so a panel
        ' 22 high with text 14 high gives y 4.
        Dim i As Single = 5.0F
        e.Graphics.DrawString(strFY, _tslEmployee.Font, brushtext, i, (rectangle.Height - sizeFY.Height) / 2)
        i += sizeFY.Width + 4
        e.Graphics.DrawString(strReq, _tslEmployee.Font, brushtext, i, (rectangle.Height - sizeRQ.Height) / 2)
        i += sizeRQ.Width + 4
        e.Graphics.DrawString(strPO, _tslEmployee.Font, brushtext, i, (rectangle.Height - sizePO.Height) / 2)
        i += sizePO.Width + 4
        e.Graphics.DrawString(strVendor, _tslEmployee.Font, brushtext, i, (rectangle.Height - sizeVE.Height) / 2)
        ' Both brushes are created anew on every paint, so they are disposed here to avoid leaking
        ' GDI handles.
        brush.Dispose()
        brushtext.Dispose()

        ' The form caption is set again on every repaint of the panel, using the district number
        ' and name.
        SetupFormCaption(Me, "Change PO Uncancel", UserDiNo() & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")

        ' In override mode the data access mode panel shows the mode name followed by " - Override
        ' Mode".
        If _booOverrideMode = True Then
            _SSManager.DataAccessModePanel.Text = Me._Mode.ToString & " - " & "Override Mode"
        End If

    End Sub

    ''' <summary>
    ''' The only status channel for SaveData, which reports "Update successful." or "Update failed."
    ''' here.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)

        Me.tslStatus.Text = msg

    End Sub

    ''' <summary>
    ''' Sets only tooltip text and images, with each icon loaded by name and converted to a bitmap.
    ''' The key names in the tooltips are text only, because this method binds no keys. The address,
    ''' location, begin-message and end-message navigators share the same icon names.
    ''' </summary>
    Private Sub SetupToolbar()

        Me.tsbSave.ToolTipText = "Save [F9]"
        Me.tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        Me.tsbClose.ToolTipText = "Close [F12]"
        Me.tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        Me.tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        Me.tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        Me.tsFirstAdd.ToolTipText = "First Address"
        Me.tsFirstAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsNextAdd.ToolTipText = "Next Address"
        Me.tsNextAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsPrevAdd.ToolTipText = "Previous Address"
        Me.tsPrevAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsLastAdd.ToolTipText = "Last Address"
        Me.tsLastAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        Me.tsReturnAdd.ToolTipText = "Return Address"
        Me.tsReturnAdd.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

        Me.tsFirstShip.ToolTipText = "First Location"
        Me.tsFirstShip.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsNextShip.ToolTipText = "Next Location"
        Me.tsNextShip.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsPrevShip.ToolTipText = "Previous Location"
        Me.tsPrevShip.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsLastShip.ToolTipText = "Last Location"
        Me.tsLastShip.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        Me.tsReturnShip.ToolTipText = "Return Location"
        Me.tsReturnShip.Image = TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap

        Me.btnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap

        Me.tsFirstBeg.ToolTipText = "First Message"
        Me.tsFirstBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsNextBeg.ToolTipText = "Next Message"
        Me.tsNextBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsPrevBeg.ToolTipText = "Previous Message"
        Me.tsPrevBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsLastBeg.ToolTipText = "Last Message"
        Me.tsLastBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        Me.tsBeg1.ToolTipText = "Return to 1"
        Me.tsBeg1.Image = TELTANORGlobal.GetTELTANORIcon("icoONE24").ToBitmap
        Me.tsBeg2.ToolTipText = "Return to 2"
        Me.tsBeg2.Image = TELTANORGlobal.GetTELTANORIcon("icoTWO24").ToBitmap
        Me.tsBeg3.ToolTipText = "Return to 3"
        Me.tsBeg3.Image = TELTANORGlobal.GetTELTANORIcon("icoTHREE24").ToBitmap
        Me.tsBeg4.ToolTipText = "Return to 4"
        Me.tsBeg4.Image = TELTANORGlobal.GetTELTANORIcon("icoFOUR24").ToBitmap
        Me.tsBeg5.ToolTipText = "Return to 5"
        Me.tsBeg5.Image = TELTANORGlobal.GetTELTANORIcon("icoFIVE24").ToBitmap

        Me.tsFirstEnd.ToolTipText = "First Message"
        Me.tsFirstEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsNextEnd.ToolTipText = "Next Message"
        Me.tsNextEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsPrevEnd.ToolTipText = "Previous Message"
        Me.tsPrevEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsLastEnd.ToolTipText = "Last Message"
        Me.tsLastEnd.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        Me.tsEnd1.ToolTipText = "Return to 1"
        Me.tsEnd1.Image = TELTANORGlobal.GetTELTANORIcon("icoONE24").ToBitmap
        Me.tsEnd2.ToolTipText = "Return to 2"
        Me.tsEnd2.Image = TELTANORGlobal.GetTELTANORIcon("icoTWO24").ToBitmap
        Me.tsEnd3.ToolTipText = "Return to 3"
        Me.tsEnd3.Image = TELTANORGlobal.GetTELTANORIcon("icoTHREE24").ToBitmap
        Me.tsEnd4.ToolTipText = "Return to 4"
        Me.tsEnd4.Image = TELTANORGlobal.GetTELTANORIcon("icoFOUR24").ToBitmap
        Me.tsEnd5.ToolTipText = "Return to 5"
        Me.tsEnd5.Image = TELTANORGlobal.GetTELTANORIcon("icoFIVE24").ToBitmap

    End Sub

    ''' <summary>
    ''' Uses the same icon names as the toolbar's save, close and print buttons, so the matching
    ''' menu items and buttons look alike.
    ''' </summary>
    Private Sub SetupMenuIcons()

        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        Me.mnuSave.ToolTipText = "Save"
        Me.mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        Me.mnuExit.ToolTipText = "Close [F12]"
        Me.mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        Me.mnuPrint.ToolTipText = "Print this Form [F11]"
        Me.mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

    End Sub

End Class
