' Cancels the PO behind a change order and draws the form's status-strip summary. SaveData
' requires the cancel combo to read "Y" and the PO to be uncancelled, then calls
' XORecordSentToServer before ChangeOrderCancelled, and closes the form only when both succeed.
' ValidChangeData checks the entry fields in a fixed order and stops at the first failure, showing
' a message and focusing the control at fault. setUpStatusStrips builds the strip manager and
' attaches PaintMessagePanel, which rebuilds the FY/RQ/PO/VE text from CurrentCO on every paint.
' SetupToolbar and SetupMenuIcons only assign tooltips and icons.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Drawing.Drawing2D
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmChangeCancel
    Inherits System.Windows.Forms.Form


#Region "Data Entry Methods"
    ''' <summary>
    ''' The checks run in order, and each one that fails returns before any server call, so a
    ''' rejected cancel never reaches CurrentCO's update methods.
    ''' </summary>
    Private Sub SaveData(ByVal booSaveAndReturn As Boolean)
        ' Only the selected value "Y" lets the cancel proceed; any other value shows the message
        ' and returns.
        If cboCancel.SelectedValue.ToString <> "Y" Then
            MsgBox("You must select Yes before the cancel can be performed.", _
                MsgBoxStyle.OkOnly, "Change PO Cancel")
            ' Focus is wrapped in an empty Try so that a failure to move focus cannot break out of
            ' the message-and-return path.
            Try
                cboCancel.Focus()
            Catch ex As Exception

            End Try
            Return
        End If

        ' Stops a second cancel of the same PO before anything is sent to the server.
        If CurrentCO.POIsCancelled Then
            MsgBox("This PO has already been cancelled.", _
                MsgBoxStyle.OkOnly, "Change PO Cancel")
            Try
                cboCancel.Focus()
            Catch ex As Exception

            End Try
            Return
        End If

        ' The server step comes first. If it returns False, ChangeOrderCancelled is never called
        ' and only the failure status is shown.
        If Not CurrentCO.XORecordSentToServer() Then
            Me.DisplayStatus("Update failed.")
        Else
            ' The cancel description typed by the user goes to ChangeOrderCancelled; its Boolean
            ' result alone decides between closing and reporting failure.
            If CurrentCO.ChangeOrderCancelled( _
               txtCancelDesc.Text) Then

                ' On success the form raises booUpdateOnReturn and clears _IsDirty before calling
                ' Close, so closing does not see pending edits.
                booUpdateOnReturn = True
                Me.DisplayStatus("Update successful.")
                _IsDirty = False
                Me.Close()
            Else
                Me.DisplayStatus("Update failed.")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns True only if every check passes. Each failure shows one message, tries to focus the
    ''' offending control and returns False, so the order of the checks decides which message the
    ''' user sees first.
    ''' </summary>
    Private Function ValidChangeData() As Boolean
        Dim strDI As String
        Dim strShipLocC As String
        Dim strSite As String
        Dim strBuyerCode As String
        Dim strCommodity As String

        Try
            ' Focus moves to txtReqNum at the start; any exception from that move is ignored.
            txtReqNum.Focus()
        Catch ex As Exception

        End Try

        ' The control-number check applies only when the server data type, trimmed, is exactly
        ' "QDBI" and the user's security also requires a control number.
        If _MySocketProxy.ServerDataType.Trim = "QDBI" Then

            If _USERSEC_GUIPURCH.ControlNumberRequired Then
                If txtControl.Text.Trim = "" Then
                    MsgBox("A control number must be entered.", _
                        MsgBoxStyle.OkOnly, "Change PO Cancel")
                    Try
                        txtControl.Focus()
                    Catch ex As Exception

                    End Try
                    Return False
                End If
            End If
        End If


        ' A date equal to ZERO_DATE fails too, because the test is <=, not <.
        If dtpRemoteDate.DateOnScreen <= TELTANORDateTimePicker2.ZERO_DATE Then
            MsgBox("A valid Date must be entered.", MsgBoxStyle.OkOnly, "Change PO Cancel")
            Try
                dtpRemoteDate.Focus()
            Catch ex As Exception

            End Try
            Return False
        End If

        ' The date must also fall in the fiscal year held in CurrentCO.Year, so a valid date from
        ' another year is rejected here.
        If Not IsDateInFiscalYear(CurrentCO.Year, dtpRemoteDate.DateOnScreen) Then
            MsgBox("The date must be in the current fiscal year.", MsgBoxStyle.OkOnly, "Change PO Cancel")
            Try
                dtpRemoteDate.Focus()
            Catch ex As Exception

            End Try
            Return False
        End If

        If txtVendor.Text.Trim = "" Then
            MsgBox("A vendor must be entered.", MsgBoxStyle.OkOnly, "Change PO Cancel")
            Try
                txtVendor.Focus()
            Catch ex As Exception

            End Try
            Return False
        End If

        ' VendorRecord is called for its effect on _booNoVendor. The blank check above runs first,
        ' so an empty vendor gets its own message instead of "valid vendor".
        VendorRecord()
        If _booNoVendor Then
            Try
                MsgBox("A valid vendor must be entered.", MsgBoxStyle.OkOnly, "Change PO Cancel")
                txtVendor.Focus()
            Catch ex As Exception

            End Try
            Return False
        End If


        ' Starting blank means that if reading SelectedValue throws, the caught exception leaves
        ' the value empty and the blank check below reports it.
        strShipLocC = ""
        Try
            strShipLocC = cboShipLoc.SelectedValue.ToString
        Catch ex As Exception

        End Try
        If strShipLocC.Trim = "" Then
            MsgBox("A shipping location must be entered.", MsgBoxStyle.OkOnly, "Change PO Cancel")
            Try
                cboShipLoc.Focus()
            Catch ex As Exception

            End Try

            Return False
        End If

        'Get the site data from the appropriate control.
        strSite = ""
        Try

            ' SiteRequired picks whether the site comes from the combo or the text box, and the
            ' same flag picks which control gets focus on every site failure below.
            If _USERSEC_PXENCM.SiteRequired Then
                strSite = cboSite.SelectedValue.ToString.Trim
            Else
                strSite = txtSite.Text.Trim
            End If

        Catch ex As Exception

        End Try

        If strSite.Trim = "" Then
            MsgBox("A site must be entered.", MsgBoxStyle.OkOnly, "Change PO Cancel")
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

        'Validation depends upon certain conditions.
        If _USERSEC_GUIPURCH.LogonSiteUser Then
            ' A logon-site user must enter exactly their own UserSite. For example, UserSite "010"
            ' with "020" entered gives "Invalid site.".
            If TELTANORClass.UserSite <> strSite Then
                MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Change PO Cancel")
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

        ' For remote-entry users, when the site table is not filled the site must equal UserSite;
        ' when it is filled, it must pass ValidSite. In both cases RemoteSiteOverride lifts the
        ' restriction. A user flagged both as logon-site and remote-entry goes through both
        ' checks.
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            If Not _USERSEC_PXSITE.SiteTableFilled Then
                If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                    If TELTANORClass.UserSite <> strSite Then
                        MsgBox("Invalid site.", MsgBoxStyle.OkOnly, "Change PO Cancel")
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
                '07/23/2010
                'Be sure to check the remote site override element when checking on the validity
                'of entered sites.
                If Not _USERSEC_PXSITE.ValidSite(strSite) Then
                    If Not _USERSEC_PXENCD.RemoteSiteOverride Then
                        MsgBox("This site is invalid for you.", MsgBoxStyle.OkOnly, "Change PO Cancel")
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

        strBuyerCode = ""
        Try

            ' When a buyer code is required it comes from the combo, otherwise from the text box
            ' untrimmed; the blank test trims it, and a blank code is rejected only when required.
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                strBuyerCode = cboBuyer.SelectedValue.ToString
            Else
                strBuyerCode = txtBuyer.Text
            End If
        Catch ex As Exception

        End Try

        If strBuyerCode.Trim = "" Then
            If _USERSEC_PXENCM.BuyerCodeRequired Then
                MsgBox("A buyer code must be entered.", MsgBoxStyle.OkOnly, "Change PO Cancel")
                Try
                    cboBuyer.Focus()
                Catch ex As Exception

                End Try

                Return False
            End If
        End If

        strCommodity = ""
        Try
            ' Commodity is always read from the combo. A blank value fails only when
            ' CommodityRequired is set; otherwise an empty commodity passes.
            strCommodity = cboCommodity.SelectedValue.ToString
        Catch ex As Exception

        End Try

        If strCommodity.Trim = "" Then
            If _USERSEC_PXENCM.CommodityRequired Then
                MsgBox("A commodity must be entered.", MsgBoxStyle.OkOnly, "Change PO Cancel")
                Try
                    cboCommodity.Focus()
                Catch ex As Exception

                End Try

                Return False
            End If
        End If


        ' Reached only when no check above returned False.
        Return True

    End Function


#End Region

    ''' <summary>
    ''' The manager gets its layout flags and the current Mode. Its message panel is then kept in
    ''' _tslEmployee so PaintMessagePanel can draw on it.
    ''' </summary>
    Private Sub setUpStatusStrips()

        _SSManager = New TELTANORStatusStripManager(Me)
        _SSManager.SetUpStatusStrips(True, _
                                    True, _
                                    True, _
                                    False, _
                                    True, _
                                    True, _
                                    True, _
                                    True, _
                                    True, 0, _
                                    Mode)
        _tslEmployee = _SSManager.MessagePanel
        AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel
        ' Raises ssStatus to the top of the form's z-order after the manager has changed the
        ' strips.
        Me.ssStatus.BringToFront()
    End Sub

    ''' <summary>
    ''' Fills the panel light blue, then draws four strings left to right in black. The strings are
    ''' rebuilt from CurrentCO on every paint, not cached.
    ''' </summary>
    Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim lColor As Color = Color.LightBlue
        Dim myBrush As New SolidBrush(lColor)  'make brushes
        Dim fColor As Color = Color.Black
        Dim myBrush2 As New SolidBrush(fColor)
        Dim R As Rectangle  'make rectangle

        Dim strFY As String = ""
        Dim strPONum As String = ""
        Dim strReqNum As String = ""
        Dim strVendor As String = ""

        ' In ADD_MODE all four strings stay empty, so only the background is painted.
        If Mode <> DATA_FORM_MODE.ADD_MODE Then
            ' Any exception is swallowed, and the strings already built stay as they are, so the
            ' panel can show only some fields.
            Try
                ' And binds tighter than Or, so this reads ReqNumber = "000000" Or (blank
                ' ReqNumber And AllowPOOnly). A ReqNumber of "000000" takes the PO-only branch
                ' whatever AllowPOOnly is.
                If CurrentCO.ReqNumber = "000000" Or CurrentCO.ReqNumber.Trim = "" And _USERSEC_POCO.AllowPOOnly Then
                    strFY = "FY: " & CurrentCO.Year

                    strReqNum = "RQ: n/a"

                    strPONum = "PO: " & CurrentCO.POCOPONumber

                    strVendor = "VE: " & CurrentCO.ChangeInfo.Vendor

                    strVendor &= "  " & CurrentCO.ChangeInfo.VendorDesc
                    ' Each paint also writes the composed vendor text back into
                    ' CurrentCO.DisplayVendorString.
                    CurrentCO.DisplayVendorString = strVendor
                Else
                    If Not IsNothing(CurrentCO.ReqNumber) Then
                        strFY = "FY: " & CurrentCO.Year

                        strReqNum = "RQ: " & CurrentCO.ReqNumber

                        ' A PO number of "000000" is shown as "PO: n/a" instead of the zeros.
                        If CurrentCO.PONumber.Trim <> "000000" Then
                            strPONum = "PO: " & CurrentCO.PONumber
                        Else
                            strPONum = "PO: n/a"
                        End If

                        ' This branch takes the vendor name from _Vendor, while the PO-only branch
                        ' uses ChangeInfo.VendorDesc.
                        strVendor = "VE: " & CurrentCO.Vendor & "/" & CurrentCO.VendorAddrNumber

                        strVendor &= "  " & _Vendor.Name
                        CurrentCO.DisplayVendorString = strVendor
                    End If
                End If
            Catch ex As Exception

            End Try

        End If
        With _tslEmployee
            e.Graphics.FillRectangle(myBrush, .ContentRectangle)    'use rectangle to size brush
            R = .ContentRectangle

            Dim sizeFY As SizeF = e.Graphics.MeasureString(strFY, _tslEmployee.Font)
            Dim sizePO As SizeF = e.Graphics.MeasureString(strPONum, _tslEmployee.Font)
            Dim sizeReq As SizeF = e.Graphics.MeasureString(strReqNum, _tslEmployee.Font)
            Dim sizeVen As SizeF = e.Graphics.MeasureString(strVendor, _tslEmployee.Font)

            ' Fields start at x = 5, and each next field starts after the previous width plus 4.
            ' For example, an FY width of 60 puts RQ at 69.
            Dim xpos As Single = 5.0F

            'Draw FY
            e.Graphics.DrawString(strFY, _tslEmployee.Font, myBrush2, xpos, (R.Height - sizeFY.Height) / 2)

            'Draw Request#
            xpos += sizeFY.Width + 4.0F
            e.Graphics.DrawString(strReqNum, _tslEmployee.Font, myBrush2, xpos, (R.Height - sizePO.Height) / 2)

            'Draw PO#
            xpos += sizeReq.Width + 4.0F
            e.Graphics.DrawString(strPONum, _tslEmployee.Font, myBrush2, xpos, (R.Height - sizeReq.Height) / 2)

            'Draw Vendor
            xpos += sizePO.Width + 4.0F
            e.Graphics.DrawString(strVendor, _tslEmployee.Font, myBrush2, xpos, (R.Height - sizeVen.Height) / 2)
        End With
        ' The brushes are created on every paint, so they are disposed here on every paint too.
        myBrush.Dispose()
        myBrush2.Dispose()
        ' The caption and the z-order of mnuMain and tsMain are reapplied on each repaint of the
        ' panel.
        SetupFormCaption(Me, "Change PO Cancel", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
        Me.Controls.SetChildIndex(Me.mnuMain, 5)

        Me.Controls.SetChildIndex(Me.tsMain, 4)

        ' In override mode the data-access panel shows the mode name followed by " - Override
        ' Mode".
        If _booOverrideMode Then _SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
    End Sub

    ''' <summary>
    ''' Status messages from SaveData appear in tslStatus; each call replaces the previous text.
    ''' </summary>
    Private Sub DisplayStatus(ByVal msg As String)
        tslStatus.Text = msg
    End Sub

    ''' <summary>
    ''' Each image is fetched by key from GetTELTANORIcon and converted with ToBitmap. The F9, F11
    ''' and F12 shown in the tooltips are text only, since no key handling is set up here.
    ''' </summary>
    Private Sub SetupToolbar()
        'Set tool tip
        tsbSave.ToolTipText = "Save [F9]"
        'Load image
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbPrintScreen.ToolTipText = "Print this Form [F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        ' The address, ship-location, beginning-message and ending-message groups reuse the same
        ' start, next, previous and last icon keys, so they differ only by their tooltips.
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

        'Begging messages
        tsFirstBeg.ToolTipText = "First Message"
        tsFirstBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsNextBeg.ToolTipText = "Next Message"
        tsNextBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsPrevBeg.ToolTipText = "Previous Message"
        tsPrevBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsLastBeg.ToolTipText = "Last Message"
        tsLastBeg.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        ' The numbered buttons each get the icon key for their own number, one through five.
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

        'Ending messages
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

    ''' <summary>
    ''' Sets the form icon, then gives the menu items the same icon keys as the matching toolbar
    ''' buttons. The Save menu tooltip names no key, while the toolbar's names F9.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        'Save
        mnuSave.ToolTipText = "Save"
        mnuSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        'Close
        mnuExit.ToolTipText = "Close [F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuPrint.ToolTipText = "Print this Form [F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

    End Sub
End Class
