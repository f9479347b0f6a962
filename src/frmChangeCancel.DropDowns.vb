' Fills a set of in-memory lookup tables and binds each one to a combo box on the change/cancel
' form, using "Key"/"Description" style value and display columns. LoadDropDowns builds the fixed
' Yes/No and confirmation-message lists itself, calls BuildDatatableForSite for the site list, and
' calls other loaders for shipping locations, commodities, routing groups and messages before
' binding them. Buyer and PO type tables are bound only after their loaded flags turn True.
' BuildDatatableForSite picks an access level from the user's security settings and copies only
' the matching site records, plus a blank row and a "0000" default site.
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORConstants

Imports TELTANORSystem.ConstantsAndStructures.TELTANORErrorConstants
Imports TELTANORSystem.ConstantsAndStructures

Imports QSSNETBase.modFieldRoutines
Imports QSSNETPOReqLookup
Imports QSSNETShared

Imports System.Text.RegularExpressions

Imports QSSNETDB

Partial Public Class frmChangeCancel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the steps in a fixed order, and each combo is bound only after its table is filled.
    ''' Failures in most steps are caught and ignored, so a failing lookup leaves that combo unbound
    ''' or empty while the rest of the form still loads.
    ''' </summary>
    Private Sub LoadDropDowns()

        ' With "Display" and " ASC" this format yields "Display  ASC", an ascending DataView sort
        ' on that column. The extra space comes from the leading blank in the second value.
        Const FORMAT_SORT As String = "{0} {1}"

        Dim strSortExpression As String = ""

        Dim primarySortBy As String = ""
        Dim secondarySortBy As String = ""

        Dim strFilter As String

        Dim row As DataRow

        Dim booHaveOneShippingLocation As Boolean

        ' The Released list offers "Y"/"Yes" and "N"/"No". Which rows appear depends on the form
        ' mode and on the approval security flag.
        With _dtReleased
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            ' In change mode "Yes" is offered only when AlwaysCheckApproval is False. When it is
            ' True, the table holds just "No", so selecting index 0 below picks "No".
            If Mode = DATA_FORM_MODE.CHANGE_MODE Then

                If Not _USERSEC_PXENCM.AlwaysCheckApproval Then
                    'Can actually set whether to show or not
                    row = .NewRow
                    row("Key") = "Y"
                    row("Description") = "Yes"
                    .Rows.Add(row)
                End If

            Else
                'Add row for default value when not change mode to show this info
                'they are always confirmed to start
                row = .NewRow
                row("Key") = "Y"
                row("Description") = "Yes"
                .Rows.Add(row)
            End If


            ' "No" is added in every mode, so the table is never empty.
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

            ' Index 0 is "Yes" whenever that row exists and "No" otherwise. Any exception from the
            ' selection is ignored so loading continues.
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        ' The Cancel list is always exactly Yes and No.
        With _dtCancel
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

        With cboCancel
            .Clear()
            .DataSource = _dtCancel
            .ValueMember = "Key"
            .DisplayMember = "Description"

            Try
                ' Selects by value rather than by position, so the default is "No" no matter how
                ' the rows are ordered.
                .SelectedValue = "N"
            Catch ex As Exception

            End Try
        End With

        'Add check if Max number of Confirm Msg Nums is above 3
        With _dtConfirmMsg
            ' Keys are two-character, zero-padded codes. The first four, 00 to 03, are always
            ' present with their own wording.
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            row = .NewRow
            row("Key") = "00"
            row("Description") = "0 - No confirmation message"
            .Rows.Add(row)

            row = .NewRow
            row = .NewRow
            row("Key") = "01"
            row("Description") = "1 - Confirmation received"
            .Rows.Add(row)

            row = .NewRow
            row("Key") = "02"
            row("Description") = "2 - Confirmation of services"
            .Rows.Add(row)

            row = .NewRow
            row("Key") = "03"
            row("Description") = "3 - Confirmation by telephone"
            .Rows.Add(row)


            ' Adds generic entries above 3 up to the configured maximum. For example, a maximum of
            ' 6 adds keys "04", "05" and "06", each described like "4 - Confirmation message". A
            ' maximum of 3 or less adds nothing.
            If _USERSEC_PXENCM.MaxConfrimMsgNum > 3 Then

                Dim iCount As Integer
                For iCount = 4 To _USERSEC_PXENCM.MaxConfrimMsgNum
                    row = .NewRow
                    ' PadLeft only widens, so 4 becomes "04" and 12 stays "12". A value of 100 or
                    ' more would give a three-character key.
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

        ' Fills _dtSite before the sort is applied and before cboSite is bound to it.
        BuildDatatableForSite()

        primarySortBy = "Display"
        secondarySortBy = " ASC"

        strSortExpression = String.Format(FORMAT_SORT, primarySortBy, secondarySortBy)

        Try
            ' Binding a DataTable as a DataSource shows its DefaultView, so this sort on Display
            ' decides the order in cboSite. If setting it fails, the table keeps its existing row
            ' order.
            _dtSite.DefaultView.Sort = strSortExpression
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

        ' Blocks here until booM_Buyer_Master becomes True. DoEvents keeps processing pending
        ' window messages on each pass, so the form stays responsive while _dtM_Buyer_Master is
        ' loaded elsewhere.
        While booM_Buyer_Master = False
            System.Windows.Forms.Application.DoEvents()
        End While


        primarySortBy = "Description"
        secondarySortBy = " ASC"

        strSortExpression = String.Format(FORMAT_SORT, primarySortBy, secondarySortBy)

        Try
            _dtM_Buyer_Master.DefaultView.Sort = strSortExpression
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


        ' Records whether the shipping table already has a RefNo "0000" row, so the placeholder
        ' below is added only once.
        booHaveOneShippingLocation = False

        Try
            GetShippingLocations()

            '6/15/2009
            'Add *No Shipping Locations* as an item in shipping location
            'unless a record for RefNo = 0000 already exists

            Try

                strFilter = "RefNo = '0000'"

                ' Counts the current rows whose RefNo is exactly "0000". If building the view
                ' throws, the flag stays False and the placeholder is still added.
                Dim dv As New DataView(_dtShippingAddress, _
                                       strFilter, _
                                       "RefNo", _
                                        DataViewRowState.CurrentRows)

                If dv.Count = 0 Then
                    booHaveOneShippingLocation = False
                Else
                    booHaveOneShippingLocation = True
                End If

            Catch ex As Exception

            End Try

            If Not booHaveOneShippingLocation Then
                ' The placeholder gives the combo a "no location" choice with key "0000". Every
                ' text column is set explicitly to an empty string.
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

            'End of 6/15/2009

            primarySortBy = "ShipText1"
            secondarySortBy = " ASC"

            strSortExpression = String.Format(FORMAT_SORT, primarySortBy, secondarySortBy)

            Try
                ' Sorts the shipping combo by the first line of the address text, ascending.
                _dtShippingAddress.DefaultView.Sort = strSortExpression
            Catch ex As Exception

            End Try


            ' Called after the placeholder row is added and the sort is set, but before the combo
            ' is bound.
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

        ' If GetCommodityCodes throws, the whole block is skipped and cboCommodity is left
        ' unbound.
        Try
            GetCommodityCodes()

            primarySortBy = "Name"
            secondarySortBy = " ASC"

            strSortExpression = String.Format(FORMAT_SORT, primarySortBy, secondarySortBy)

            Try
                _dtCommodity.DefaultView.Sort = strSortExpression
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

        ' Its return value is not used here. It only binds cboRouting when routing is enabled.
        LoadRoutingGroups()

        primarySortBy = "MsgId"
        secondarySortBy = " ASC"

        strSortExpression = String.Format(FORMAT_SORT, primarySortBy, secondarySortBy)

        Try
            ' The sort is set on _dtMessages before GetMessages fills it, so it applies to the
            ' rows loaded next.
            _dtMessages.DefaultView.Sort = strSortExpression
        Catch ex As Exception

        End Try

        Try

            GetMessages()

            DisplayFirstBegMessage()
            DisplayFirstEndMessage()

            With cboBeg1
                .Clear()
                .DataSource = _dtMessages
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            ' Each message combo after cboBeg1 gets its own copy of the table. Combos bound to the
            ' same DataTable on one form share a single currency position, so choosing a message
            ' in one would move all the others. Copies are taken after GetMessages, so each holds
            ' the loaded rows.
            Dim dtBeg2 As DataTable = _dtMessages.Copy
            With cboBeg2
                .Clear()
                .DataSource = dtBeg2
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With
            Dim dtBeg3 As DataTable = _dtMessages.Copy
            With cboBeg3
                .Clear()
                .DataSource = dtBeg3
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With
            Dim dtBeg4 As DataTable = _dtMessages.Copy
            With cboBeg4
                .Clear()
                .DataSource = dtBeg4
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With
            Dim dtBeg5 As DataTable = _dtMessages.Copy
            With cboBeg5
                .Clear()
                .DataSource = dtBeg5
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With


            ' The five end-message combos follow the same copy-per-combo pattern as the beginning
            ' ones.
            Dim dtEnd1 As DataTable = _dtMessages.Copy
            With cboEnd1
                .Clear()
                .DataSource = dtEnd1
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With
            Dim dtEnd2 As DataTable = _dtMessages.Copy
            With cboEnd2
                .Clear()
                .DataSource = dtEnd2
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With
            Dim dtEnd3 As DataTable = _dtMessages.Copy
            With cboEnd3
                .Clear()
                .DataSource = dtEnd3
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With
            Dim dtEnd4 As DataTable = _dtMessages.Copy
            With cboEnd4
                .Clear()
                .DataSource = dtEnd4
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            Dim dtEnd5 As DataTable = _dtMessages.Copy
            With cboEnd5
                .Clear()
                .DataSource = dtEnd5
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With


        Catch ex As Exception

        End Try



        ' Waits in the same way as for buyers, until booM_PO_Type is True, before _dtM_PO_Type is
        ' sorted and bound.
        While booM_PO_Type = False
            System.Windows.Forms.Application.DoEvents()
        End While

        primarySortBy = "Description"
        secondarySortBy = " ASC"

        strSortExpression = String.Format(FORMAT_SORT, primarySortBy, secondarySortBy)

        Try
            _dtM_PO_Type.DefaultView.Sort = strSortExpression
        Catch ex As Exception

        End Try

        ' PO types are shown by description and keyed on PotType. The first entry in description
        ' order is selected by default.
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
    ''' Loads routing groups into cboRouting, sorted and keyed on "Group", but only when
    ''' booRoutingEnabled is True. It always returns an empty string.
    ''' </summary>
    Private Function LoadRoutingGroups() As String

        Const FORMAT_SORT As String = "{0} {1}"

        Dim strSortExpression As String = ""

        Dim primarySortBy As String = ""
        Dim secondarySortBy As String = ""

        Try


            ' When routing is disabled, cboRouting is left as it was and no groups are requested.
            If booRoutingEnabled Then
                GetRoutingGroups()

                primarySortBy = "Group"
                secondarySortBy = " ASC"

                strSortExpression = String.Format(FORMAT_SORT, primarySortBy, secondarySortBy)

                Try
                    _dtRouting.DefaultView.Sort = strSortExpression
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


        ' Cleared on every exit path, including when routing is disabled or loading failed, so the
        ' routing list is not requested again until something sets the flag.
        _booNeedToReloadRouting = False


        Return ""

    End Function

    ''' <summary>
    ''' Rebuilds _dtSite with a blank row, the site records this user may see, and a "0000" default
    ''' site when none was loaded. Any exception ends the build early and leaves whatever rows were
    ''' already added.
    ''' </summary>
    Private Sub BuildDatatableForSite()
        'For this program a specific site is chosen,
        'all levels do not have access to transaction site
        'Only RemoteEntryUser get access
        Try

            'Build based on security Level and what was chosen at login 

            Dim strAccess As String = "A"

            'REMOTE ENTRY USER:
            'Site FILE SECURITY == Limited == Security is OFF
            '   REMOTE Password
            '      YES - ALL Dist/Sites
            '      NO  - Just the site designated for the district entered during the login

            'NOT REMOTE ENTRY USER:
            '        There will be only one district/site and it comes from the security file

            If _USERSEC_PXSITE.SiteTableFilled Then
                ' Access codes are "A" for all records, "U" for records that ValidSite accepts,
                ' and "L" for only the record matching UserSite. With a filled site table, a
                ' remote user with override gets "A", and every other user gets "U".
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    If _USERSEC_PXENCD.RemoteSiteOverride Then
                        strAccess = "A"
                    Else
                        strAccess = "U"
                    End If
                Else
                    strAccess = "U"  'DI/Site User 
                End If
            Else
                ' With an unfilled site table, a remote user gets "A" with override and "L"
                ' without it. A non-remote user gets "A".
                If _USERSEC_GUIPURCH.RemoteEntryUser Then
                    If _USERSEC_PXENCD.RemoteSiteOverride Then
                        strAccess = "A"
                    Else
                        strAccess = "L"
                    End If
                Else

                    'This is the case of both DI and Site are starred out
                    strAccess = "A"

                End If

            End If

            ' A logon site user is always limited to the logon site, whatever was decided above.
            If _USERSEC_GUIPURCH.LogonSiteUser Then
                strAccess = "L"
            End If

            Dim row As DataRow

            With _dtSite
                .Clear()

                ' Columns and the primary key are created only on the first build. Later calls
                ' just clear the rows and reuse the schema.
                If Not _dtSiteColumnAdded Then
                    .Columns.Add("No", Type.GetType("System.String"))
                    .Columns.Add("Name", Type.GetType("System.String"))
                    .Columns.Add("Description", Type.GetType("System.String"))
                    .Columns.Add("Display", Type.GetType("System.String"))

                    ' The key on "No" is what lets Rows.Find look up the "0000" site below, and it
                    ' also rejects two rows with the same site number.
                    .PrimaryKey = New System.Data.DataColumn() {_dtSite.Columns("No")}

                    _dtSiteColumnAdded = True
                End If


                'This is if the user wants select one
                row = .NewRow
                ' The blank entry lets the user leave the site unselected. It is added before any
                ' real site.
                row("No") = ""
                row("Name") = ""
                row("Description") = ""
                row("Display") = ""
                .Rows.Add(row)

                ' Location records are fetched again only when the cached district differs from
                ' the user's district. Otherwise the records already held in _SiteRecords are
                ' reused.
                If _SiteRecords.CurrentDist <> UserDiNo Then
                    _SiteRecords.District = UserDiNo
                    GlobalServerCalls.GetLocationRecord(_SiteRecords)
                End If

                If _SiteRecords.Records IsNot Nothing Then
                    ' UBound returns the last index, so the loop covers every record from 0
                    ' through the end of the array.
                    For iCount As Integer = 0 To UBound(_SiteRecords.Records)
                        If strAccess = "A" Then
                            'ALL Dist/sites
                            row = .NewRow
                            row("No") = _SiteRecords.Records(iCount).No
                            row("Name") = _SiteRecords.Records(iCount).Name
                            row("Description") = _SiteRecords.Records(iCount).Description
                            row("Display") = _SiteRecords.Records(iCount).Display
                            .Rows.Add(row)
                        End If

                        ' For "U", only sites that the site security table accepts are copied.
                        If strAccess = "U" Then
                            'SiteUser Type
                            If _USERSEC_PXSITE.ValidSite(_SiteRecords.Records(iCount).No) Then
                                row = .NewRow
                                row("No") = _SiteRecords.Records(iCount).No
                                row("Name") = _SiteRecords.Records(iCount).Name
                                row("Description") = _SiteRecords.Records(iCount).Description
                                row("Display") = _SiteRecords.Records(iCount).Display
                                .Rows.Add(row)
                            End If
                        End If

                        ' For "L", only the record whose number equals UserSite is copied, so the
                        ' list has at most that one site besides the blank and default rows.
                        If strAccess = "L" Then
                            'Logon User
                            If _SiteRecords.Records(iCount).No = UserSite Then
                                row = .NewRow
                                row("No") = _SiteRecords.Records(iCount).No
                                row("Name") = _SiteRecords.Records(iCount).Name
                                row("Description") = _SiteRecords.Records(iCount).Description
                                row("Display") = _SiteRecords.Records(iCount).Display
                                .Rows.Add(row)
                            End If
                        End If

                    Next
                End If

                ' The default site is added only when "0000" was not among the records already
                ' copied, which avoids a duplicate key.
                If _dtSite.Rows.Find("0000") Is Nothing Then

                    row = .NewRow
                    row("No") = "0000"
                    row("Name") = "Default Site"
                    row("Description") = "0000 - Default Site"
                    row("Display") = "Default Site (0000)"
                    .Rows.Add(row)
                End If


            End With

        Catch ex As Exception

        End Try

    End Sub
End Class
