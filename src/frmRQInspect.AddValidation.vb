' Checks the fields of a new requisition on the frmRQInspect form before it is added, and returns
' True only when every rule passes. The checks run in a fixed order: PO type lock, requisition
' number, PO number, stores order, control number, date, vendor, shipping location, site, buyer,
' commodity and routing group. Each failure shows a modal message box and tries to move focus to
' the field at fault, so the user sees one error at a time. The checks read form-level state that
' is set elsewhere, such as the auto-numbering flags, the _USERSEC_* security objects,
' CurrentReq.Year and the vendor lookup results.
Imports ZalvaLio.Globals

Imports TELTANORNetDatabases
Imports TELTANORSystem.Databases
Imports QSSNETPOReqLookup

Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False as soon as a rule fails. Early checks return at once, while later checks fall
    ''' through the nested If/Else chain to the final Return. booReturn starts as the Boolean
    ''' default False, so a path that never sets it also reports invalid.
    ''' </summary>
    Private Function ValidAddData() As Boolean
        Dim booReturn As Boolean
        Dim strShipLoc As String
        Dim strSite As String
        Dim strBuyer As String
        Dim strCommodity As String
        Try
            ' Moves focus to the requisition number first. Any exception from Focus is swallowed
            ' here and at every other Focus call, so a control that cannot take focus never stops
            ' validation.
            txtReqNum.Focus()
        Catch ex As Exception

        End Try
        ' When the PO type is editable, it comes from the combo's SelectedValue. Otherwise it
        ' comes from the read-only textbox.
        If _EditPOType = "Y" Then
            'Check the POType against the POXSETPT table.
            If UserSecurityManager.USERSEC_POXSETPT.IsPOTypeLocked(CurrentReq.Year, cboPOType.SelectedValue.ToString) = True Then
                MsgBox("This PO Type is locked by POXSETPT.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                Try
                    cboPOType.Focus()
                Catch ex As Exception

                End Try
                booReturn = False
                Return booReturn
            End If
        Else
            'Check the POType against the POXSETPT table.
            If UserSecurityManager.USERSEC_POXSETPT.IsPOTypeLocked(CurrentReq.Year, txtPOType.Text.ToString.PadRight(2, " ")) = True Then
                MsgBox("This PO Type is locked by POXSETPT.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                Try
                    txtPOType.Focus()
                Catch ex As Exception
                End Try
                booReturn = False
                Return booReturn
            End If
        End If

        ' Manual requisition numbers must be non-blank. Auto-numbered requisitions skip both this
        ' check and the format check below.
        If _booRQAutoNumbered = False Then
            If txtReqNum.Text.Trim = "" Then
                MsgBox("The Requisition Number must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                Try
                    txtReqNum.Focus()
                Catch ex As Exception
                End Try
                booReturn = False
                Return booReturn
            End If
            ' Catches input made only of zeros. For example, "0" or "000" pads to "000000" and is
            ' rejected the same way as a blank number.
            If txtReqNum.Text.PadLeft(6, "0"c) = "000000" Then
                MsgBox("The Requisition Number must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                Try
                    txtReqNum.Focus()
                Catch ex As Exception
                End Try
                booReturn = False
                Return booReturn
            End If
        End If
        If _booRQAutoNumbered = False Then
            ' Writes the zero-padded form back into the textbox before ValidRQNumber is called.
            ' For example, "42" becomes "000042".
            txtReqNum.Text = txtReqNum.Text.PadLeft(6, "0"c)
            If ValidRQNumber() = False Then
                MsgBox("The entered Requisition Number is not valid.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                Try
                    txtReqNum.Focus()
                Catch ex As Exception
                End Try
                booReturn = False
                Return booReturn
            End If
        End If

        ' If the override is checked but the PO number is blank, booReturn is set to False without
        ' returning. All remaining checks sit in the Else branch, so they are skipped and the
        ' final Return gives False.
        If chkPOOverride.Checked = True AndAlso txtPONumber.Text.Trim = "" Then
            MsgBox("The PO Number must be entered if you are overriding the auto-number.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
            Try
                txtPONumber.Focus()
            Catch ex As Exception
            End Try
            booReturn = False
        Else
            'check the PO number
            If chkPOOverride.Checked = True Then
                ' An overriding PO number is padded to six digits, like the requisition number,
                ' and then validated.
                txtPONumber.Text = txtPONumber.Text.PadLeft(6, "0"c)
                If ValidPONumber() = False Then
                    MsgBox("The entered PO Number is not valid.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                    Try
                        txtPONumber.Focus()
                    Catch ex As Exception
                    End Try
                    booReturn = False
                    Return booReturn
                End If
            End If
            ' Users who are not remote-entry users must supply and validate a PO number whenever
            ' PO numbers are not auto-numbered, whether or not the override box is checked.
            If _USERSEC_GUIPURCH.RemoteEntryUser = False Then
                If _booPOAutoNumbered = False Then
                    If txtPONumber.Text.Trim = "" Then
                        MsgBox("The PO Number must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                        Try
                            txtPONumber.Focus()
                        Catch ex As Exception
                        End Try
                        booReturn = False
                        Return booReturn
                    End If
                End If
                If _booPOAutoNumbered = False Then
                    txtPONumber.Text = txtPONumber.Text.PadLeft(6, "0"c)
                    If ValidPONumber() = False Then
                        MsgBox("The entered PO Number is not valid.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                        Try
                            txtPONumber.Focus()
                        Catch ex As Exception
                        End Try
                        booReturn = False
                        Return booReturn
                    End If
                End If
            End If
            ' A stores order number is required only when all of these hold: warehouse processing
            ' is on, PO/stores linking is allowed, the user is not remote, stores are not
            ' auto-numbered, and a warehouse is selected. "000000" counts as blank.
            If _USERSEC_PXENCM.WarehouseProcessing AndAlso _USERSEC_PXENCD.QCCAllowPOStoresLink AndAlso _USERSEC_GUIPURCH.RemoteEntryUser = False AndAlso _USERSEC_PXENCM.AutoNumberStores = False AndAlso cboWarehouse.SelectedValue.ToString.Trim <> "" Then
                If txtStores.Text.Trim = "" OrElse txtStores.Text.Trim = "000000" Then
                    MsgBox("The Stores Order Number must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                    Try
                        txtStores.Focus()
                    Catch ex As Exception
                    End Try
                    booReturn = False
                    Return booReturn
                End If
            End If
            ' This is the reverse rule: a non-blank, non-zero stores number with no warehouse
            ' selected is rejected. It applies whatever the stores auto-number setting is.
            If _USERSEC_PXENCM.WarehouseProcessing AndAlso _USERSEC_PXENCD.QCCAllowPOStoresLink AndAlso _USERSEC_GUIPURCH.RemoteEntryUser = False AndAlso txtStores.Text.Trim <> "" AndAlso txtStores.Text.Trim <> "000000" AndAlso cboWarehouse.SelectedValue.ToString.Trim = "" Then
                MsgBox("The Stores Order Number cannot be entered without a warehouse.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                Try
                    txtStores.Focus()
                Catch ex As Exception
                End Try
                booReturn = False
                Return booReturn
            End If

            ' The control number rules apply only when the socket proxy reports the "QDBI" server
            ' data type.
            If EntryPoint._MySocketProxy.ServerDataType.Trim = "QDBI" Then
                If _USERSEC_GUIPURCH.ControlNumberRequired = True Then
                    If txtControl.Text.Trim = "" Then
                        MsgBox("A control number must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                        Try
                            txtControl.Focus()
                        Catch ex As Exception
                        End Try
                        booReturn = False
                        Return booReturn
                    End If
                End If
                If _USERSEC_GUIPURCH.ControlNumberMustBeUnique = True Then
                    If txtControl.Text.Trim <> "" Then
                        ' Uniqueness is checked by a server call. On failure, ControlData.DBError
                        ' supplies the message text shown to the user.
                        Dim ControlData As New GlobalServerCalls.ControlNumberData
                        ControlData.ControlNumber = txtControl.Text.ToString
                        If Not GlobalServerCalls.ValidControlNumber(ControlData) Then
                            MsgBox(ControlData.DBError, MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                            Try
                                txtControl.Focus()
                            Catch ex As Exception
                            End Try
                            booReturn = False
                            Return booReturn
                        End If
                    End If
                End If
            End If
            ' From here on, each failure sets booReturn to False and falls to the end without
            ' returning. A date at or before ZERO_DATE counts as not entered, and a date outside
            ' the fiscal year of CurrentReq.Year is rejected.
            If dtpRemoteDate.DateOnScreen <= TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE Then
                MsgBox("A valid Date must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                Try
                    dtpRemoteDate.Focus()
                Catch ex As Exception
                End Try
                booReturn = False
            ElseIf Not modGlobal.IsDateInFiscalYear(CurrentReq.Year, dtpRemoteDate.DateOnScreen) Then
                MsgBox("The date must be in the current fiscal year.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                Try
                    dtpRemoteDate.Focus()
                Catch ex As Exception
                End Try
                booReturn = False
            Else
                If txtVendor.Text.Trim = "" Then
                    MsgBox("A vendor must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                    Try
                        txtVendor.Focus()
                    Catch ex As Exception
                    End Try
                    booReturn = False
                Else
                    ' VendorRecord runs before _booNoVendor and _Vendor are read, so the lookup
                    ' result it leaves behind decides the two vendor checks that follow.
                    VendorRecord()
                    If _booNoVendor = True Then
                        Try
                            MsgBox("A valid vendor must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                            txtVendor.Focus()
                        Catch ex As Exception
                        End Try
                        booReturn = False
                    ElseIf Not String.IsNullOrEmpty(_Vendor.Deleted) AndAlso "IY".Contains(_Vendor.Deleted) Then
                        Try
                            MsgBox("The Vendor is not valid, it is deleted.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                            txtVendor.Focus()
                        Catch ex As Exception
                        End Try
                        booReturn = False
                    Else
                        strShipLoc = ""
                        Try
                            ' SelectedValue can be Nothing when nothing is chosen. The exception
                            ' from ToString is swallowed, strShipLoc stays "", and that is
                            ' reported as a missing location. The buyer, commodity and routing
                            ' reads below follow the same pattern.
                            strShipLoc = cboShipLoc.SelectedValue.ToString
                        Catch ex As Exception
                        End Try
                        If strShipLoc.Trim = "" Then
                            MsgBox("A shipping location must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                            Try
                                cboShipLoc.Focus()
                            Catch ex As Exception

                            End Try
                            booReturn = False
                        Else
                            strSite = ""
                            Try
                                ' The site comes from the combo when SiteRequired is set and from
                                ' the textbox otherwise. Focus in the site checks below follows
                                ' the same choice.
                                If _USERSEC_PXENCM.SiteRequired = True Then
                                    strSite = cboSite.SelectedValue.ToString.Trim()
                                Else
                                    strSite = txtSite.Text.Trim
                                End If

                            Catch ex As Exception
                            End Try
                            If strSite.Trim = "" Then
                                MsgBox("A site must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                                Try
                                    If _USERSEC_PXENCM.SiteRequired = True Then
                                        cboSite.Focus()
                                    Else
                                        txtSite.Focus()
                                    End If
                                Catch ex As Exception

                                End Try
                                booReturn = False
                            ElseIf _USERSEC_GUIPURCH.LogonSiteUser = True AndAlso TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite <> strSite Then
                                MsgBox("Invalid site.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                                Try
                                    If _USERSEC_PXENCM.SiteRequired = True Then
                                        cboSite.Focus()
                                    Else
                                        txtSite.Focus()
                                    End If
                                Catch ex As Exception
                                End Try
                                booReturn = False
                            ElseIf _USERSEC_GUIPURCH.RemoteEntryUser = True AndAlso _USERSEC_PXSITE.SiteTableFilled = False AndAlso _USERSEC_PXENCD.RemoteSiteOverride = False AndAlso TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite <> strSite Then
                                MsgBox("Invalid site.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                                Try
                                    If _USERSEC_PXENCM.SiteRequired = True Then
                                        cboSite.Focus()
                                    Else
                                        txtSite.Focus()
                                    End If
                                Catch ex As Exception
                                End Try
                                booReturn = False
                            ElseIf _USERSEC_GUIPURCH.RemoteEntryUser = True AndAlso _USERSEC_PXSITE.SiteTableFilled = True AndAlso _USERSEC_PXSITE.ValidSite(strSite) = False AndAlso _USERSEC_PXENCD.RemoteSiteOverride = False Then
                                MsgBox("This site is invalid for you.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                                Try
                                    If _USERSEC_PXENCM.SiteRequired = True Then
                                        cboSite.Focus()
                                    Else
                                        txtSite.Focus()
                                    End If
                                Catch ex As Exception
                                End Try
                                booReturn = False
                            Else
                                strBuyer = ""
                                Try
                                    ' The buyer is read from the combo when a buyer code is
                                    ' required and from the textbox otherwise. A blank buyer is
                                    ' rejected only when the code is required.
                                    If _USERSEC_PXENCM.BuyerCodeRequired = True Then
                                        strBuyer = cboBuyer.SelectedValue.ToString
                                    Else
                                        strBuyer = txtBuyer.Text
                                    End If

                                Catch ex As Exception
                                End Try
                                If strBuyer.Trim = "" AndAlso _USERSEC_PXENCM.BuyerCodeRequired = True Then
                                    MsgBox("A buyer code must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                                    Try
                                        cboBuyer.Focus()
                                    Catch ex As Exception
                                    End Try
                                    booReturn = False
                                Else
                                    strCommodity = ""
                                    Try
                                        strCommodity = cboCommodity.SelectedValue.ToString
                                    Catch ex As Exception
                                    End Try
                                    ' A blank commodity passes unless CommodityRequired is set.
                                    If strCommodity.Trim = "" AndAlso _USERSEC_PXENCM.CommodityRequired = True Then
                                        MsgBox("A commodity must be entered.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                                        Try
                                            cboCommodity.Focus()
                                        Catch ex As Exception
                                        End Try
                                        booReturn = False
                                    Else
                                        'TELTANOR-1659, added validation
                                        If booRoutingEnabled Then
                                            ' When routing is enabled, a routing group must be
                                            ' chosen. This is the only check in the nested chain
                                            ' that returns immediately on failure.
                                            Dim strRouting As String = "" 'Routing Group required if Routing is Enabled
                                            Try
                                                strRouting = cboRouting.SelectedValue.ToString
                                            Catch ex As Exception
                                            End Try
                                            If strRouting.Trim = "" Then
                                                MsgBox("Routing Group is required.", MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Requisition Entry")
                                                Try
                                                    cboRouting.Focus()
                                                Catch ex As Exception
                                                End Try
                                                booReturn = False
                                                Return booReturn
                                            End If
                                        End If
                                        ' This is the only assignment of True, reached only after
                                        ' every earlier check in the chain has passed.
                                        booReturn = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
' All paths that set booReturn without returning converge here.
SAVE_EXIT:
        Return booReturn
    End Function

End Class
