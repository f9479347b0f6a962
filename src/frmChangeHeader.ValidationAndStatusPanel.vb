' Validates the Change PO Header form before a save and sets up its status strip, toolbar and menu
' images. ValidChangeData checks the fields in a fixed order and stops at the first failure. On
' failure it shows a message box, moves focus to the offending control and returns False. It calls
' VendorRecord partway through and then reads _booNoVendor and _Vendor. setUpStatusStrips creates
' _SSManager and attaches PaintMessagePanel to its message panel, which redraws year, requisition,
' PO and vendor text from CurrentCO and _Vendor on each paint. SetupToolbar and SetupMenuIcons
' assign tooltips and icon images.
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmChangeHeader
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every check passes; because each check returns at once, the order of
    ''' the blocks below decides which message the user sees when several fields are wrong. Every
    ''' Focus call is wrapped in an empty Try so that a control that cannot take focus never stops
    ''' the validation.
    ''' </summary>
    Private Function ValidChangeData() As Boolean
        Try
            txtReqNum.Focus()
        Catch ex As Exception
        End Try
        ' A control number is demanded only when the trimmed server data type is exactly "QDBI"
        ' and the user's security requires it; in every other case a blank control number passes.
        If (EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI") AndAlso (_USERSEC_GUIPURCH.ControlNumberRequired) AndAlso (txtControl.Text.Trim = String.Empty) Then
            MsgBox("A control number must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                txtControl.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        'remote date
        If (dtpRemoteDate.DateOnScreen <= TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE) Then
            ' Any date at or before the picker's ZERO_DATE counts as not entered, so a cleared
            ' picker fails here before the fiscal-year test runs.
            MsgBox("A valid Date must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                dtpRemoteDate.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        ' The date is checked against CurrentCO.Year, the year held on the record being changed,
        ' not against the current calendar date.
        If Not IsDateInFiscalYear(CurrentCO.Year, dtpRemoteDate.DateOnScreen) Then
            MsgBox("The date must be in the current fiscal year.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                dtpRemoteDate.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        'Vendor
        If txtVendor.Text.Trim = "" Then
            MsgBox("A vendor must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                txtVendor.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        'Need to retrieve the vendor data
        VendorRecord()
        ' VendorRecord must run before these two tests because they read _booNoVendor and _Vendor
        ' afterwards; a vendor that is found but has Deleted set to "Y" is still rejected.
        If _booNoVendor Then
            Try
                MsgBox("A valid vendor must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
                txtVendor.Focus()
            Catch ex As Exception
            End Try
            Return False
        ElseIf (_Vendor.Deleted = "Y") Then
            Try
                MsgBox("The Vendor is not valid, it is deleted.", MsgBoxStyle.OkOnly, "Change PO Header Data")
                txtVendor.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        'Shipping location
        Dim strTemp As String = ""
        Try
            ' SelectedValue is Nothing when no location is chosen, so ToString throws; the empty
            ' Catch leaves strTemp as "" and the check below reports the missing location.
            strTemp = cboShipLoc.SelectedValue.ToString
        Catch ex As Exception
        End Try
        If strTemp.Trim = "" Then
            MsgBox("A shipping location must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                cboShipLoc.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        'Site
        Dim strSite As String = ""
        Try
            ' The site comes from the combo box when SiteRequired is set and from the free-text
            ' box otherwise; the focus calls in the failure branches below follow the same choice.
            If _USERSEC_PXENCM.SiteRequired Then
                strSite = Me.cboSite.SelectedValue.ToString.Trim
            Else
                strSite = Me.txtSite.Text.Trim
            End If
        Catch ex As Exception
        End Try
        ' This is a plain emptiness test. The branches after it apply the site rules in order:
        ' logon-site users must match their own site with no override; remote-entry users without
        ' a filled site table must also match unless RemoteSiteOverride is set.
        If Not strSite.Trim <> String.Empty Then
            MsgBox("A site must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                If _USERSEC_PXENCM.SiteRequired Then
                    cboSite.Focus()
                Else
                    txtSite.Focus()
                End If
            Catch ex As Exception
            End Try
            Return False
        ElseIf (_USERSEC_GUIPURCH.LogonSiteUser) AndAlso Not (TELTANORClass.UserSite = strSite) Then
            ' For example, a logon-site user whose UserSite is "01" and who enters "02" stops
            ' here. The comparison is on the trimmed entry against UserSite as stored.
            MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                If _USERSEC_PXENCM.SiteRequired Then
                    cboSite.Focus()
                Else
                    txtSite.Focus()
                End If
            Catch ex As Exception
            End Try
            Return False
        ElseIf (_USERSEC_GUIPURCH.RemoteEntryUser) AndAlso (Not _USERSEC_PXSITE.SiteTableFilled) AndAlso (Not _USERSEC_PXENCD.RemoteSiteOverride) AndAlso (Not (TELTANORClass.UserSite = strSite)) Then
            MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                If _USERSEC_PXENCM.SiteRequired Then
                    cboSite.Focus()
                Else
                    txtSite.Focus()
                End If
            Catch ex As Exception
            End Try
            Return False
        ElseIf (_USERSEC_GUIPURCH.RemoteEntryUser) AndAlso (_USERSEC_PXSITE.SiteTableFilled) AndAlso (Not _USERSEC_PXSITE.ValidSite(strSite)) AndAlso (Not _USERSEC_PXENCD.RemoteSiteOverride) Then
            ' Remote-entry users with a filled site table must enter a site that ValidSite
            ' accepts, unless RemoteSiteOverride is set. The override therefore relaxes both
            ' remote-entry rules but not the logon-site rule.
            MsgBox("This site is invalid for you.", MsgBoxStyle.OkOnly, "Change PO Header Data")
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
        'Buyer code
        Dim strBuyerCode As String = ""
        Try
            ' When the buyer code is not required, the text box is read and may stay blank. Only
            ' the required case is rejected, which is why the failure always focuses cboBuyer.
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                strBuyerCode = cboBuyer.SelectedValue.ToString
            Else
                strBuyerCode = txtBuyer.Text
            End If
        Catch ex As Exception
        End Try
        If strBuyerCode.Trim = "" AndAlso (_USERSEC_PXENCM.BuyerCodeRequired) Then
            MsgBox("A buyer code must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                cboBuyer.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        'Commodity code
        Dim strCommodityCode As String = ""
        Try
            ' The commodity is always read from the combo box; a missing selection becomes ""
            ' through the empty Catch and is an error only when CommodityRequired is set.
            strCommodityCode = cboCommodity.SelectedValue.ToString
        Catch ex As Exception
        End Try
        If strCommodityCode.Trim = "" AndAlso (_USERSEC_PXENCM.CommodityRequired) Then
            MsgBox("A commodity must be entered.", MsgBoxStyle.OkOnly, "Change PO Header Data")
            Try
                cboCommodity.Focus()
            Catch ex As Exception
            End Try
            Return False
        End If
        'No more data to check
        Return True
    End Function

    ''' <summary>
    ''' The manager is bound to this form and given the CHANGE status-strip mode plus the form's own
    ''' Mode. The message panel it exposes is then custom-drawn by PaintMessagePanel instead of
    ''' showing plain text.
    ''' </summary>
    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True,
                                     ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.CHANGE,
                                     Me.Mode)
        _tslEmployee = _SSManager.MessagePanel
        AddHandler _tslEmployee.Paint, AddressOf Me.PaintMessagePanel
        ' Bringing ssStatus to the front keeps the strip drawn above the other controls.
        ssStatus.BringToFront()
    End Sub

    ''' <summary>
    ''' Runs on every repaint of the message panel. In add mode, or while CurrentCO has no
    ''' requisition number, all four strings stay empty and only the light blue background is drawn.
    ''' </summary>
    Private Sub PaintMessagePanel(sender As Object, e As PaintEventArgs)
        Dim sc As Color = Color.LightBlue
        Dim sb As New SolidBrush(sc)
        Dim fc As Color = Color.Black
        Dim fb As New SolidBrush(fc)
        Dim r As Rectangle
        Dim SaveFY As String = ""
        Dim SavePONo As String = ""
        Dim SaveReqNum As String = ""
        Dim SaveVendor As String = ""

        If Me.Mode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADDMODE Then
            Try
                If Not IsNothing(CurrentCO.ReqNumber) Then
                    SaveFY = "FY: " & CurrentCO.Year
                    SaveReqNum = "RQ: " & CurrentCO.ReqNumber
                    ' A PO number that trims to "000000" is shown as "PO: n/a" rather than as
                    ' zeros.
                    If CurrentCO.PONumber.Trim <> "000000" Then
                        SavePONo = "PO: " & CurrentCO.PONumber
                    Else
                        SavePONo = "PO: n/a"
                    End If
                    SaveVendor = "VE: " & CurrentCO.Vendor & "/" & CurrentCO.VendorAddrNumber
                    SaveVendor = SaveVendor & "  " & _Vendor.Name
                    ' Painting has a side effect: the composed vendor text is stored back on
                    ' CurrentCO.DisplayVendorString, so other code reading that property sees the
                    ' last painted value.
                    CurrentCO.DisplayVendorString = SaveVendor
                End If
            Catch ex As Exception
            End Try
        End If
        With _tslEmployee
            r = .ContentRectangle
            e.Graphics.FillRectangle(sb, r)
        End With

        Dim FY As SizeF = e.Graphics.MeasureString(SaveFY, _tslEmployee.Font)
        Dim PO As SizeF = e.Graphics.MeasureString(SavePONo, _tslEmployee.Font)
        Dim Req As SizeF = e.Graphics.MeasureString(SaveReqNum, _tslEmployee.Font)
        Dim Ven As SizeF = e.Graphics.MeasureString(SaveVendor, _tslEmployee.Font)
        ' Pieces are laid out left to right starting at X = 5, each advancing by its measured
        ' width plus 4 pixels. For example, an FY text 40 wide puts the requisition at 49. Each y
        ' value is the rectangle height minus a measured text height, halved; a height of 22 with
        ' text 13 high gives 4.5.
        Dim X As Single = 5
        With e.Graphics
            .DrawString(SaveFY, _tslEmployee.Font, fb, X, (r.Height - FY.Height) / 2)
            X = X + FY.Width + 4
            .DrawString(SaveReqNum, _tslEmployee.Font, fb, X, (r.Height - PO.Height) / 2)
            X = X + Req.Width + 4
            .DrawString(SavePONo, _tslEmployee.Font, fb, X, (r.Height - Req.Height) / 2)
            X = X + PO.Width + 4
            .DrawString(SaveVendor, _tslEmployee.Font, fb, X, (r.Height - Ven.Height) / 2)
        End With
        sb.Dispose()
        ' The brushes are made on every paint, so they are disposed here. The caption, the menu
        ' and toolbar child order and the override-mode text that follow are also reapplied on
        ' every repaint, not once at setup.
        fb.Dispose()
        'ok now call the common routine to set the caption on the form
        CoreRoutines.SetupFormCaption(Me, "Change PO Header Data", TELTANORClass.UserDiNo & " - " & _
                         CurrentDistRecord.Name,
                           "TELTANOR/OASIS")
        'Set the menubar so that it is on top of the screen
        Me.Controls.SetChildIndex(Me.mnuMain, 5)
        'set the toolstrip below the menu
        Me.Controls.SetChildIndex(Me.tsMain, 4)
        'Override mode
        If _booOverrideMode Then
            'set data access mode info
            _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
        End If
    End Sub

    ''' <summary>
    ''' Writes the message straight into tslStatus; nothing is queued or kept, so each call replaces
    ''' the previous text.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' Each button gets a tooltip naming its function key where one exists, and an icon fetched by
    ''' key from GetTELTANORIcon and converted to a bitmap. The address, shipping-location and both
    ''' message navigator groups reuse the same start, next, previous and last icons.
    ''' </summary>
    Private Sub SetupToolbar()
        Me.tsbSave.ToolTipText = "Save [F9]"
        Me.tsbSave.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        Me.tsbClose.ToolTipText = "Close [F12]"
        Me.tsbClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        Me.tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        Me.tsbPrintScreen.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        Me.tsFirstAdd.ToolTipText = "First Address"
        Me.tsFirstAdd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsNextAdd.ToolTipText = "Next Address"
        Me.tsNextAdd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsPrevAdd.ToolTipText = "Previous Address"
        Me.tsPrevAdd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsLastAdd.ToolTipText = "Last Address"
        Me.tsLastAdd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        Me.tsReturnAdd.ToolTipText = "Return Address"
        Me.tsReturnAdd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
        Me.tsFirstShip.ToolTipText = "First Location"
        Me.tsFirstShip.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsNextShip.ToolTipText = "Next Location"
        Me.tsNextShip.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsPrevShip.ToolTipText = "Previous Location"
        Me.tsPrevShip.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsLastShip.ToolTipText = "Last Location"
        Me.tsLastShip.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        Me.tsReturnShip.ToolTipText = "Return Location"
        Me.tsReturnShip.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoRETURN24").ToBitmap
        ' The vendor lookup button receives only an image, with no tooltip.
        Me.btnVendorLookup.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap
        Me.tsFirstBeg.ToolTipText = "First Message"
        Me.tsFirstBeg.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsNextBeg.ToolTipText = "Next Message"
        Me.tsNextBeg.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsPrevBeg.ToolTipText = "Previous Message"
        Me.tsPrevBeg.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsLastBeg.ToolTipText = "Last Message"
        Me.tsLastBeg.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        ' The numbered "Return to" buttons 1 to 5 each get the icon whose key matches their
        ' number; the tsEnd group below repeats the same five.
        Me.tsBeg1.ToolTipText = "Return to 1"
        Me.tsBeg1.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoONE24").ToBitmap
        Me.tsBeg2.ToolTipText = "Return to 2"
        Me.tsBeg2.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTWO24").ToBitmap
        Me.tsBeg3.ToolTipText = "Return to 3"
        Me.tsBeg3.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTHREE24").ToBitmap
        Me.tsBeg4.ToolTipText = "Return to 4"
        Me.tsBeg4.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOUR24").ToBitmap
        Me.tsBeg5.ToolTipText = "Return to 5"
        Me.tsBeg5.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFIVE24").ToBitmap
        Me.tsFirstEnd.ToolTipText = "First Message"
        Me.tsFirstEnd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsNextEnd.ToolTipText = "Next Message"
        Me.tsNextEnd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsPrevEnd.ToolTipText = "Previous Message"
        Me.tsPrevEnd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsLastEnd.ToolTipText = "Last Message"
        Me.tsLastEnd.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        Me.tsEnd1.ToolTipText = "Return to 1"
        Me.tsEnd1.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoONE24").ToBitmap
        Me.tsEnd2.ToolTipText = "Return to 2"
        Me.tsEnd2.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTWO24").ToBitmap
        Me.tsEnd3.ToolTipText = "Return to 3"
        Me.tsEnd3.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTHREE24").ToBitmap
        Me.tsEnd4.ToolTipText = "Return to 4"
        Me.tsEnd4.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOUR24").ToBitmap
        Me.tsEnd5.ToolTipText = "Return to 5"
        Me.tsEnd5.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFIVE24").ToBitmap
    End Sub

    ''' <summary>
    ''' Sets the form's own window icon and the menu items' tooltips and images, reusing the save,
    ''' exit and print-screen icon keys used on the toolbar buttons.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        Me.mnuSave.ToolTipText = "Save"
        Me.mnuSave.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        Me.mnuExit.ToolTipText = "Close [F12]"
        Me.mnuExit.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        Me.mnuPrint.ToolTipText = "Print this Form [F11]"
        Me.mnuPrint.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
    End Sub

End Class
