Imports TELTANORSystem.GlobalRoutines
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports System.Windows.Forms
Imports System.Data.SqlClient

Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

#Region "Form variables"
    'form variables


#End Region


#Region "Data Controls/Routines"
    ''' <summary>
    ''' Fills every drop-down on the form in a fixed order: tax setting, released, confirmation,
    ''' site, buyer, ship location, commodity, routing, the ten begin and end message combos, PO
    ''' type, then warehouse. The tax, released and confirmation tables get their Key and
    ''' Description columns added here. DataTable.Clear removes rows but keeps columns, so those
    ''' columns must not exist yet. Those three blocks have no Try, so an error there leaves
    ''' LoadDropDowns before any later combo is bound.
    ''' </summary>
    Private Sub LoadDropDowns()


        'this routine controls the loading of information into the various drop-downs on this form
        Dim strFieldNm As String = ""
        Dim strAscDesc As String = ""
        Dim strSortExpression As String = ""


#Region "Fill Combo Tax Setting"
        'This is a static list so it is easy to put into this dropdown
        With _dtTaxSetting
            'start with an empty table
            .Clear()
            'add the columns
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            'Now load the actual values


            Dim rowMessage As DataRow

            rowMessage = .NewRow
            rowMessage.Item("Key") = "B"
            rowMessage.Item("Description") = "B - Items taxable and non-taxable"
            .Rows.Add(rowMessage)

            rowMessage = .NewRow
            rowMessage.Item("Key") = "Y"
            rowMessage.Item("Description") = "Y - All items taxable"
            .Rows.Add(rowMessage)

            rowMessage = .NewRow
            rowMessage.Item("Key") = "N"
            rowMessage.Item("Description") = "N - All items non-taxable"
            .Rows.Add(rowMessage)
        End With
        'refresh to display everything properly
        With cboTaxSetting
            .Clear()
            .DataSource = _dtTaxSetting
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' "B" is the default tax setting. If no row has that key, the exception is
                ' swallowed and the combo keeps whatever selection binding gave it.
                .SelectedValue = "B"
            Catch ex As Exception
                'Do nothing
            End Try
        End With
#End Region
#Region "Fill Combo Released"
        'This is a static list so it is easy to put into this dropdown
        With _dtReleased
            'start with an empty table
            .Clear()
            'add the columns
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            'Now load the actual values


            Dim rowMessage As DataRow

            ' In add mode, when AlwaysCheckApproval is set, the "Y" row is left out, so a new
            ' requisition can only start as not released. In every other case both "Y" and "N" are
            ' offered.
            If Mode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                If Not _USERSEC_PXENCM.AlwaysCheckApproval Then

                    rowMessage = .NewRow
                    rowMessage.Item("Key") = "Y"
                    rowMessage.Item("Description") = "Yes"
                    .Rows.Add(rowMessage)

                End If
            Else
                rowMessage = .NewRow
                rowMessage.Item("Key") = "Y"
                rowMessage.Item("Description") = "Yes"
                .Rows.Add(rowMessage)

            End If

            rowMessage = .NewRow
            rowMessage.Item("Key") = "N"
            rowMessage.Item("Description") = "No"
            .Rows.Add(rowMessage)

        End With
        'refresh to display everything properly
        With cboReleased
            .Clear()
            .DataSource = _dtReleased
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' Index 0 is "Yes" whenever the Y row was added, and "No" when it was left out.
                .SelectedIndex = 0
            Catch ex As Exception
                'Do nothing
            End Try
        End With
#End Region
#Region "Fill Combo ConfirmationMessages"
        'This is a static list so it is easy to put into this dropdown
        With _dtConfirmMsg
            'start with an empty table
            .Clear()
            'add the columns
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            'Now load the actual values
            'NOTE: make sure to start with an entry not tied to specific codes
            'so record is initialized to nothing, not just using the value from a previous row
            Dim rowMessage As DataRow
            ' "00" must stay the first row, so that SelectedIndex 0 below starts each record with
            ' no confirmation message rather than one carried over.
            rowMessage = .NewRow
            rowMessage.Item("Key") = "00"
            rowMessage.Item("Description") = "0 - No confirmation message"
            .Rows.Add(rowMessage)
            rowMessage = .NewRow
            'load message values
            rowMessage = .NewRow
            rowMessage.Item("Key") = "01"
            rowMessage.Item("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message1 'Message1
            .Rows.Add(rowMessage)
            rowMessage = .NewRow
            rowMessage.Item("Key") = "02"
            rowMessage.Item("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message2 'Message2
            .Rows.Add(rowMessage)
            rowMessage = .NewRow
            rowMessage.Item("Key") = "03"
            rowMessage.Item("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message3 'Message3
            .Rows.Add(rowMessage)
            ' Keys 01 to 03 are always added. Keys 04 to 08 each need MaxConfrimMsgNum to be at
            ' least that number, and 09 is added only when it equals 9. For example, a value of 6
            ' gives keys 00 to 06, seven rows in all.
            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 4 Then
                rowMessage = .NewRow
                rowMessage.Item("Key") = "04"
                rowMessage.Item("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message4 'Message4
                .Rows.Add(rowMessage)
            End If
            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 5 Then
                rowMessage = .NewRow
                rowMessage.Item("Key") = "05"
                rowMessage.Item("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message5 'Message5
                .Rows.Add(rowMessage)
            End If
            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 6 Then
                rowMessage = .NewRow
                rowMessage.Item("Key") = "06"
                rowMessage.Item("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message6 'Message6
                .Rows.Add(rowMessage)
            End If
            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 7 Then
                rowMessage = .NewRow
                rowMessage.Item("Key") = "07"
                rowMessage.Item("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message7 'Message7
                .Rows.Add(rowMessage)
            End If
            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 8 Then
                rowMessage = .NewRow
                rowMessage.Item("Key") = "08"
                rowMessage.Item("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message8 'Message8
                .Rows.Add(rowMessage)
            End If
            ' This test is equality, not >=, so 09 appears only for a value of exactly 9.
            If _USERSEC_PXENCM.MaxConfrimMsgNum = 9 Then
                rowMessage = .NewRow
                rowMessage.Item("Key") = "09"
                rowMessage.Item("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message9 'Message9
                .Rows.Add(rowMessage)
            End If


        End With
        'refresh to display everything properly
        With cboConfirm
            .Clear()
            .DataSource = _dtConfirmMsg
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
                'do nothing
            End Try
        End With
#End Region

        'next combo
        'We need a default sort for our combo.Sort the Dataview ascending by Display
        BuildDatatableForSite()
        ' The sort is set on the table's DefaultView. That is the view a combo uses when its
        ' DataSource is the DataTable itself, so the combo shows this order. String.Format("{0}
        ' {1}", "Display", " ASC") gives "Display  ASC".
        strFieldNm = "Display"
        strAscDesc = " ASC"    'here assume asc by default, if desc pass DESC
        'here we use dv directly without table object, this save codes
        'this also test empty value! codes is empty sometime so let us make sure we set it
        strSortExpression = "{0} {1}"
        Try
            ' If the sort cannot be applied, for example because the column is missing, the error
            ' is swallowed and the combo keeps the table's row order.
            _dtSite.DefaultView.Sort = String.Format(strSortExpression,
                                    strFieldNm,
                                    strAscDesc)
        Catch ex As Exception
            'Do nothing
        End Try
        With cboSite
            .Clear()
            .DataSource = _dtSite
            .ValueMember = "No"
            .DisplayMember = "Display"
            Try
                ' SelectedIndex 0 throws on an empty list. Each Catch of this kind leaves an empty
                ' combo with no selection instead of stopping the load.
                .SelectedIndex = 0
            Catch ex As Exception
                'Do nothing
            End Try
        End With
        'to assume data will be back in 5 min, now we do the loop till data back
        Do

            ' The only way out of this loop is booM_Buyer_Master becoming True.
            ' Application.DoEvents keeps processing the form's messages while it waits, so other
            ' event handlers can run in the middle of LoadDropDowns.
            If booM_Buyer_Master Then
                Exit Do
            End If
            Application.DoEvents()
        Loop

        'we need a default sort for our combo.Sort the Dataview.
        strFieldNm = "Description"
        strAscDesc = " ASC"    'here assume asc by default, if desc pass DESC
        'here we use dv directly without table object, this save codes
        'this also test empty value! codes is empty sometime so let us make sure we set it
        strSortExpression = "{0} {1}"
        Try
            ' The buyer master table is bound directly, not copied, so this Description sort
            ' applies to every other control bound to _dtM_Buyer_Master's DefaultView.
            _dtM_Buyer_Master.DefaultView.Sort = String.Format(strSortExpression,
                                    strFieldNm,
                                    strAscDesc)
        Catch ex As Exception
            'Do nothing
        End Try
        With cboBuyer
            .Clear()
            'Buyer master always in memory
            .DataSource = _dtM_Buyer_Master
            .ValueMember = "BuyBuyer"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
                'Do nothing
            End Try
        End With

        Dim booFound As Boolean
        booFound = False
        ' A failure anywhere in this block leaves cboShipLoc unbound. Loading still continues with
        ' commodity codes.
        Try
            'Fill places to ship
            Call GetShippingLocations()
            'Do not filter
            'Check if there is a default address, if yes then no need to add it extra, but on screen in combo
            Try
                Dim strSelect As String
                Dim dView As DataView

                ' "0000" is the RefNo of the "*No Shipping Location*" row. Checking for it first
                ' means a repeated load does not add a second copy.
                strSelect = "RefNo = " & "'" & "0000" & "'"
                dView = New DataView(_dtShippingAddress, strSelect, "RefNo", DataViewRowState.CurrentRows)
                ' If building the view throws, booFound stays False and the default row is still
                ' attempted. If that insert fails too, the outer Catch skips binding cboShipLoc.
                If dView.Count = 0 Then
                    booFound = False
                Else
                    booFound = True
                End If
                'Now if default not found then add it
            Catch ex As Exception
            End Try

            ' The default row is added before the sort and the binding, so it takes its place in
            ' the ShipText1 order like any other row.
            If Not booFound Then
                'Add
                Dim rowAddress As DataRow
                rowAddress = _dtShippingAddress.NewRow
                rowAddress.Item("RefDist") = "" 'Display for code column(1st column)
                rowAddress.Item("RefNo") = "0000"
                rowAddress.Item("District") = ""
                rowAddress.Item("ShipText1") = "*No Shipping Location*"
                rowAddress.Item("ShipText2") = ""
                rowAddress.Item("ShipText3") = ""
                rowAddress.Item("ShipText4") = ""
                rowAddress.Item("ShipText5") = ""
                rowAddress.Item("ShipText6") = ""
                rowAddress.Item("ShipText") = ""
                rowAddress.Item("Display") = "*No Shipping Location* (0000)"
                _dtShippingAddress.Rows.Add(rowAddress)
            End If
            'We need a default sort for our combo.Sort the Dataview ascending by displaY
            'The following sort expression uses the column name that will be displayed
            strFieldNm = "ShipText1"
            strAscDesc = " ASC"    'here assume asc by default, if desc pass DESC
            'here we use dv directly without table object, this save codes
            'this also test empty value! codes is empty sometime so let us make sure we set it
            strSortExpression = "{0} {1}"
            Try
                _dtShippingAddress.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            Call DisplayFirstShipAddress()
            With cboShipLoc
                .Clear()
                .DataSource = _dtShippingAddress
                .ValueMember = "RefNo"
                .DisplayMember = "Display"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do not report
                End Try
            End With
        Catch ex As Exception
        End Try
        ' A failure in GetCommodityCodes or the binding leaves cboCommodity unbound. Routing and
        ' messages still load.
        Try
            'Fill Commodity Codes
            Call GetCommodityCodes()
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by display
            strFieldNm = "Name"
            strAscDesc = " ASC"    'here assume asc by default, if desc pass DESC
            'here we use dv directly without table object, this save codes
            'this also test empty value! codes is empty sometime so let us make sure we set it
            strSortExpression = "{0} {1}"
            Try
                _dtCommodity.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboCommodity
                .Clear()
                .DataSource = _dtCommodity
                .ValueMember = "Code"
                .DisplayMember = "Name"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With
        Catch ex As Exception
        End Try
        'Routing
        Call LoadRoutingGroups()
        'Load the combos with the Begin PO Message value:
        'reuse dataview
        Try
            ' One Try covers all ten message combos. A failure part way through leaves that combo
            ' and every later one in the list unbound.
            Call GetMessages()
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            strFieldNm = "MsgId"
            strAscDesc = " ASC"    'here assume asc by default, if desc pass DESC
            'here we use dv directly without table object, this save codes
            'this also test empty value! codes is empty sometime so let us make sure we set it
            strSortExpression = "{0} {1}"
            Try
                _dtMessages.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try

            'Display the First Begining message in Text.
            DisplayFirstBegMessage()
            'Display the First End message in Text.
            DisplayFirstEndMessage()
            With cboBeg1
                .Clear()
                .DataSource = _dtMessages
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With
            'second
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            'NOTE-sort is not saved to the underline dataTable
            Dim dtsort1 As DataTable
            ' Each further message combo gets its own copy of _dtMessages. Combos bound to the
            ' same table on one form share a single CurrencyManager, so choosing a message in one
            ' would move all of them. The copies are snapshots: rows changed in _dtMessages later
            ' do not reach cboBeg2 through cboEnd5.
            dtsort1 = _dtMessages.Copy
            Try
                ' The copy's DefaultView does not carry the original's sort, so each copy is
                ' sorted again by MsgId.
                dtsort1.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboBeg2
                .Clear()
                ' Only cboBeg1 is bound to _dtMessages itself. The other nine combos each own a
                ' separate copy.
                .DataSource = dtsort1
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With

            'third
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            'NOTE-sort is not saved to the underline dataTable
            Dim dtsort2 As DataTable
            dtsort2 = _dtMessages.Copy
            Try
                dtsort2.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboBeg3
                .Clear()
                .DataSource = dtsort2
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With

            'fourth
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            'NOTE-sort is not saved to the underline dataTable
            Dim dtsort3 As DataTable
            dtsort3 = _dtMessages.Copy
            Try
                dtsort3.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboBeg4
                .Clear()
                .DataSource = dtsort3
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With

            'fifth
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            'NOTE-sort is not saved to the underline dataTable
            Dim dtsort4 As DataTable
            dtsort4 = _dtMessages.Copy
            Try
                dtsort4.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboBeg5
                .Clear()
                .DataSource = dtsort4
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With
            'Now the ENDING MESSAGES
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            'NOTE-sort is not saved to the underline dataTable
            Dim dtsort5 As DataTable
            dtsort5 = _dtMessages.Copy
            Try
                dtsort5.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboEnd1
                .Clear()
                .DataSource = dtsort5
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With
            'second
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            'NOTE-sort is not saved to the underline dataTable
            Dim dtsort6 As DataTable
            dtsort6 = _dtMessages.Copy
            Try
                dtsort6.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboEnd2
                .Clear()
                .DataSource = dtsort6
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With

            'third
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            'NOTE-sort is not saved to the underline dataTable
            Dim dtsort7 As DataTable
            dtsort7 = _dtMessages.Copy
            Try
                dtsort7.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboEnd3
                .Clear()
                .DataSource = dtsort7
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With

            'fourth
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            'NOTE-sort is not saved to the underline dataTable
            Dim dtsort8 As DataTable
            dtsort8 = _dtMessages.Copy
            Try
                dtsort8.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboEnd4
                .Clear()
                .DataSource = dtsort8
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With

            'fifth
            'The following sort expression uses the column name that will be displayed
            'We need a default sort for our combo.Sort the Dataview ascending by PO Message IDs
            'NOTE-sort is not saved to the underline dataTable
            Dim dtsort9 As DataTable
            dtsort9 = _dtMessages.Copy
            Try
                dtsort9.DefaultView.Sort = String.Format(strSortExpression,
                                        strFieldNm,
                                        strAscDesc)
            Catch ex As Exception
                'Do nothing
            End Try
            With cboEnd5
                .Clear()
                .DataSource = dtsort9
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                    'Do nothing
                End Try
            End With

        Catch ex As Exception
        End Try
        'to assume data will be back in 5 min, now we do the loop till data back
        Do

            ' Same wait as for the buyer master. The only exit is booM_PO_Type becoming True, and
            ' DoEvents lets other events run meanwhile.
            If booM_PO_Type Then
                Exit Do
            End If
            Application.DoEvents()
        Loop

        'We need a default sort for our combo.Sort the Dataview ascending by description
        strFieldNm = "Description"
        strAscDesc = " ASC"    'here assume asc by default, if desc pass DESC
        strSortExpression = "{0} {1}"
        Try
            ' _dtM_PO_Type is bound directly, so this Description sort applies to any other
            ' binding of its DefaultView.
            _dtM_PO_Type.DefaultView.Sort = String.Format(strSortExpression,
                                    strFieldNm,
                                    strAscDesc)
        Catch ex As Exception
            'Do nothing
        End Try
        With cboPOType
            .Clear()
            .DataSource = _dtM_PO_Type
            .ValueMember = "PotType"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
                'Do nothing
            End Try
        End With
        ' The warehouse combo is filled only when WarehouseProcessing and QCCAllowPOStoresLink are
        ' both on and the user is not a remote entry user. Otherwise cboWarehouse is not touched
        ' by this routine.
        If _USERSEC_PXENCM.WarehouseProcessing = True Then
            'Begf12690
            If _USERSEC_PXENCD.QCCAllowPOStoresLink Then
                'Begf7686
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    'Do Nothing
                Else
                    'Load Warehouse combo
                    'The following will build the datatable object(s) needed to display this combobox and save to server
                    Try
                        GetWarehouses()
                        'The following sort expression uses the column name that will be displayed
                        'We need a default sort for our combo.Sort the Dataview ascending by description
                        strFieldNm = "Display"
                        strAscDesc = " ASC"    'here assume asc by default, if desc pass DESC
                        'here we use dv directly without table object, this save codes
                        'this also test empty value! codes is empty sometime so let us make sure we set it
                        strSortExpression = "{0} {1}"
                        Try
                            _dtWarehouse.DefaultView.Sort = String.Format(strSortExpression,
                                                    strFieldNm,
                                                    strAscDesc)
                        Catch ex As Exception
                            'Do nothing
                        End Try
                        With cboWarehouse
                            .Clear()
                            .DataSource = _dtWarehouse
                            .ValueMember = "Code"
                            .DisplayMember = "Display"
                            Try
                                .SelectedIndex = 0
                            Catch ex As Exception
                                'Do nothing
                            End Try
                        End With
                    Catch ex As Exception
                    End Try
                End If
                'Endf7686
            End If
            'Endf12690
        End If

    End Sub
    ''' <summary>
    ''' Loads the routing group combo when routing is enabled. It always returns "" and always
    ''' clears _booNeedToReloadRouting, even when routing is off or loading failed.
    ''' </summary>
    Private Function LoadRoutingGroups() As String
        'not caught exception here, maybe fire a message or do nothing is better
        Dim strFieldNm As String = ""
        Dim strAscDesc As String = ""
        Dim strSortExpression As String = ""

        Try
            ' With routing disabled, cboRouting is not bound here and _GroupFoundForUser keeps its
            ' previous value.
            If booRoutingEnabled Then
                'following will  inserted once new datatable is created
                'it will not get underline data updated, we need to re-assign the datatable to the dataview
                Call GetRoutingGroups()
                ' No routing groups for the user disables both copy commands. They are not enabled
                ' again here when groups are found.
                If _dtRouting.Rows.Count > 0 Then
                    _GroupFoundForUser = True
                Else
                    _GroupFoundForUser = False
                    ' mnuCopy and tsbCopy are disabled together, so the menu item and the toolbar
                    ' item stay in step.
                    mnuCopy.Enabled = False
                    tsbCopy.Enabled = False
                End If
                'We need a default sort for our combo.Sort the Dataview ascending by description
                strFieldNm = "Group"
                strAscDesc = " ASC"    'here assume asc by default, if desc pass DESC
                'here we use dv directly without table object, this save codes
                'this also test empty value! codes is empty sometime so let us make sure we set it
                strSortExpression = "{0} {1}"
                Try
                    _dtRouting.DefaultView.Sort = String.Format(strSortExpression,
                                            strFieldNm,
                                            strAscDesc)
                Catch ex As Exception
                    'Do nothing
                End Try
                With cboRouting
                    .DataSource = _dtRouting
                    .ValueMember = "Group"
                    .DisplayMember = "Group"
                    Try
                        .SelectedIndex = 0
                    Catch ex As Exception
                        'Do nothing
                    End Try
                End With
            End If
        Catch ex As Exception
        End Try
        ' This is reached after a failure as well, because the Catch above swallows it, so a
        ' failed load is not retried just because of this flag.
        _booNeedToReloadRouting = False
        Return ""
    End Function
#End Region

End Class
