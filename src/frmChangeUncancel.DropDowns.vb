' Fills the combo boxes of the change/uncancel form, each from a two-column Key/Description or
' similar DataTable that is built here or loaded by other methods of the form. LoadDropDowns is
' the driver: it builds the fixed Yes/No and confirmation-message tables, then calls
' BuildDatatableForSite, LoadRoutingGroups and the Get* loaders before sorting each table's
' DefaultView and binding it. Binding follows filling because a combo bound to a DataTable shows
' its DefaultView, so the sort must be set on a filled table. Most steps sit in their own Try
' blocks so one failed list does not stop the rest from loading. Two steps pump the message queue
' until the buyer and PO type tables are flagged ready.
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports System.Data.SqlClient
Imports TELTANORSystem.GUI.Controls
Imports TELTANORPurchasing.Constants
Imports TELTANORSystem


Partial Public Class frmChangeUncancel
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' Builds or binds every drop-down on the form in a fixed order; each combo gets ValueMember as
    ''' the stored code and DisplayMember as the text shown, and most start on their first row.
    ''' </summary>
    Private Sub LoadDropDowns()

        'used to sort a combobox
        Dim prop As String = ""
        Dim direction As String = ""
        Dim s As String = ""

        Dim dr As DataRow

        '---released---
        With _dtReleased
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            ' In control-object mode a user whose settings demand approval is offered only "No",
            ' so a release cannot be picked here; in every other case "Yes" comes first.
            If Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CONTROL_OBJECT_MODE Then
                If Not _USERSEC_PXENCM.AlwaysCheckApproval Then
                    dr = .NewRow
                    dr.Item("Key") = "Y"
                    dr.Item("Description") = "Yes"
                    .Rows.Add(dr)
                End If
            Else
                dr = .NewRow
                dr.Item("Key") = "Y"
                dr.Item("Description") = "Yes"
                .Rows.Add(dr)
            End If

            ' "No" is added in every mode, so the released list never ends up empty.
            dr = .NewRow
            dr.Item("Key") = "N"
            dr.Item("Description") = "No"
            .Rows.Add(dr)
        End With
        With cboReleased
            .Clear()
            .DataSource = _dtReleased
            .ValueMember = "Key"
            .DisplayMember = "Description"
            ' Index 0 is "Yes" when it was offered and otherwise "No"; setting an index on an
            ' empty list throws, which these empty Catch blocks absorb throughout the method.
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try

        End With

        '---cancel---
        With _dtCancel
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            dr = .NewRow
            dr.Item("Key") = "Y"
            dr.Item("Description") = "Yes"
            .Rows.Add(dr)

            dr = .NewRow
            dr.Item("Key") = "N"
            dr.Item("Description") = "No"
            .Rows.Add(dr)
        End With
        With cboCancel
            .Clear()
            .DataSource = _dtCancel
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                ' Selection is by key rather than position, so the cancel flag starts as "No" even
                ' though "Yes" is the first row.
                .SelectedValue = "N"
            Catch ex As Exception
            End Try

        End With

        '---confirm message---
        With _dtConfirmMsg
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            ' Keys are two-character codes, matching the zero padding used for the higher numbers
            ' below.
            dr = .NewRow
            dr.Item("Key") = "00"
            dr.Item("Description") = "0 - No confirmation message"
            .Rows.Add(dr)

            dr = .NewRow
            dr = .NewRow
            dr.Item("Key") = "01"
            dr.Item("Description") = "1 - Confirmation received"
            .Rows.Add(dr)

            dr = .NewRow
            dr.Item("Key") = "02"
            dr.Item("Description") = "2 - Confirmation of services"
            .Rows.Add(dr)

            dr = .NewRow
            dr.Item("Key") = "03"
            dr.Item("Description") = "3 - Confirmation by telephone"
            .Rows.Add(dr)

            ' Extra rows run from 4 up to the user's maximum, e.g. a maximum of 6 adds keys "04",
            ' "05" and "06" with texts such as "5 - Confirmation message"; a maximum of 3 or less
            ' leaves only keys 00 to 03.
            If _USERSEC_PXENCM.MaxConfrimMsgNum > 3 Then
                For intIndex As Integer = 4 To _USERSEC_PXENCM.MaxConfrimMsgNum
                    dr = .NewRow
                    dr.Item("Key") = intIndex.ToString().PadLeft(2, "0"c)
                    dr.Item("Description") = intIndex.ToString() & " - Confirmation message"
                    .Rows.Add(dr)
                Next intIndex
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

        ' _dtSite must be filled before its view is sorted and bound below.
        BuildDatatableForSite()

        'site
        prop = "Display"
        direction = " ASC"
        s = "{0} {1}"
        Try
            ' Sorting by Display puts the empty-text row added by BuildDatatableForSite at the
            ' top, so SelectedIndex 0 starts the site combo on that blank entry.
            _dtSite.DefaultView.Sort = String.Format(s, prop, direction)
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

        ' Blocks here while still handling window messages until booM_Buyer_Master becomes True,
        ' so the buyer table is complete before it is sorted and bound; the PO type list further
        ' down waits the same way.
        While (booM_Buyer_Master = False)
            System.Windows.Forms.Application.DoEvents()
        End While

        'buyer 
        prop = "Description"
        direction = " ASC"
        s = "{0} {1}"
        Try
            _dtM_Buyer_Master.DefaultView.Sort = String.Format(s, prop, direction)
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

        ' Records whether the shipping table already holds the "0000" row; it stays False if the
        ' lookup itself throws, which also leads to the row being added.
        Dim booLine As Boolean = False
        Try
            'load shipping locations 
            GetShippingLocations()

            Try
                ' A view filtered to RefNo '0000' is just an existence test; only its Count is
                ' used.
                Dim strLocation As String = "RefNo = '0000'"
                Dim dvLocation As New DataView(_dtShippingAddress, strLocation, "RefNo", DataViewRowState.CurrentRows)

                If dvLocation.Count = 0 Then
                    booLine = False
                Else
                    booLine = True
                End If
            Catch ex As Exception
            End Try

            ' Adds a "no shipping location" choice under RefNo 0000 so the user can leave the
            ' location unset; every column is given a value, the text ones as empty strings.
            If booLine = False Then
                Dim shipaddress As DataRow
                shipaddress = _dtShippingAddress.NewRow
                shipaddress.Item("RefDist") = ""
                shipaddress.Item("RefNo") = "0000"
                shipaddress.Item("District") = ""
                shipaddress.Item("ShipText1") = "*No Shipping Location*"
                shipaddress.Item("ShipText2") = ""
                shipaddress.Item("ShipText3") = ""
                shipaddress.Item("ShipText4") = ""
                shipaddress.Item("ShipText5") = ""
                shipaddress.Item("ShipText6") = ""
                shipaddress.Item("ShipText") = ""
                shipaddress.Item("Display") = "*No Shipping Location* (0000)"
                _dtShippingAddress.Rows.Add(shipaddress)
            End If

            prop = "ShipText1"
            direction = " ASC"
            s = "{0} {1}"
            Try
                _dtShippingAddress.DefaultView.Sort = String.Format(s, prop, direction)
            Catch ex As Exception
            End Try

            ' Called after the sort is set and before the combo is bound, so it works on the
            ' sorted, placeholder-complete table.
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

        ' Any error while loading or binding commodity codes drops out to the empty Catch, leaving
        ' cboCommodity as it was while later lists still load.
        Try
            'load commodity codes 
            GetCommodityCodes()

            'sort the data
            prop = "Name"
            direction = " ASC"
            s = "{0} {1}"
            Try
                _dtCommodity.DefaultView.Sort = String.Format(s, prop, direction)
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

        ' Routing is bound only when enabled; see LoadRoutingGroups.
        LoadRoutingGroups()

        '---messages---
        'sort the data
        prop = "MsgId"
        direction = " ASC"
        s = "{0} {1}"

        Try
            _dtMessages.DefaultView.Sort = String.Format(s, prop, direction)
        Catch ex As Exception
        End Try

        ' The same message table feeds ten combos; the whole block shares one Catch, so an error
        ' in GetMessages leaves all of them unbound.
        Try
            Dim dtBeg1 As DataTable
            Dim dtBeg2 As DataTable
            Dim dtBeg3 As DataTable
            Dim dtBeg4 As DataTable
            Dim dtBeg5 As DataTable
            Dim dtEnd1 As DataTable
            Dim dtEnd2 As DataTable
            Dim dtEnd3 As DataTable
            Dim dtEnd4 As DataTable
            Dim dtEnd5 As DataTable

            GetMessages()
            DisplayFirstBegMessage()
            DisplayFirstEndMessage()

            ' Only cboBeg1 is bound to _dtMessages itself; each of the others gets its own copy.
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

            ' A separate copy gives each combo its own binding position; combos bound to the same
            ' table would move together when any one selection changed.
            dtBeg1 = _dtMessages.Copy
            With cboBeg2
                .Clear()
                .DataSource = dtBeg1
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try

            End With

            dtBeg2 = _dtMessages.Copy
            With cboBeg3
                .Clear()
                .DataSource = dtBeg2
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try

            End With

            dtBeg3 = _dtMessages.Copy
            With cboBeg4
                .Clear()
                .DataSource = dtBeg3
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try

            End With

            dtBeg4 = _dtMessages.Copy
            With cboBeg5
                .Clear()
                .DataSource = dtBeg4
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try

            End With

            dtBeg5 = _dtMessages.Copy
            With cboEnd1
                .Clear()
                .DataSource = dtBeg5
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try

            End With

            dtEnd1 = _dtMessages.Copy
            With cboEnd2
                .Clear()
                .DataSource = dtEnd1
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try

            End With

            dtEnd2 = _dtMessages.Copy
            With cboEnd3
                .Clear()
                .DataSource = dtEnd2
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try

            End With

            dtEnd3 = _dtMessages.Copy
            With cboEnd4
                .Clear()
                .DataSource = dtEnd3
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try

            End With

            dtEnd4 = _dtMessages.Copy
            With cboEnd5
                .Clear()
                .DataSource = dtEnd4
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception
                End Try

            End With
        Catch ex As Exception
        End Try


        While (booM_PO_Type = False)
            System.Windows.Forms.Application.DoEvents()
        End While

        prop = "Description"
        direction = " ASC"
        s = "{0} {1}"
        Try
            _dtM_PO_Type.DefaultView.Sort = String.Format(s, prop, direction)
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
    ''' Fills cboRouting from _dtRouting, sorted by Group and with Group as both value and text, but
    ''' only when booRoutingEnabled is True; otherwise the combo is left untouched.
    ''' </summary>
    Private Function LoadRoutingGroups() As String
        'used to sort a combobox
        Dim prop As String = ""
        Dim direction As String = ""
        Dim s As String = ""

        Try
            If booRoutingEnabled Then

                'load routing groups
                GetRoutingGroups()

                prop = "Group"
                direction = " ASC"
                s = "{0} {1}"
                Try
                    _dtRouting.DefaultView.Sort = String.Format(s, prop, direction)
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

        ' The reload flag is cleared whether routing was enabled, loaded, or failed, so the same
        ' trigger does not ask for a reload again.
        _booNeedToReloadRouting = False

        ' The result carries no status; every path returns an empty string.
        Return ""
    End Function

    ''' <summary>
    ''' Fills _dtSite with a blank row, then the sites this user may choose, then a "0000" default
    ''' site if it is not already present; which sites are allowed depends on a one-letter site type
    ''' worked out first.
    ''' </summary>
    Private Sub BuildDatatableForSite()
        Try
            ' Site types: "A" takes every record, "U" only those ValidSite accepts for the user,
            ' "L" only the user's logon site.
            Dim strSiteType As String = "A"

            'determine a valid SiteType for the user -- old code taken from PO Entry user. 
            If _USERSEC_PXSITE.SiteTableFilled = True Then
                If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
                    If _USERSEC_PXENCD.RemoteSiteOverride = True Then
                        strSiteType = "A"
                    Else
                        strSiteType = "U"
                    End If
                Else
                    strSiteType = "U"
                End If
            Else
                If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
                    If _USERSEC_PXENCD.RemoteSiteOverride = True Then
                        strSiteType = "A"
                    Else
                        strSiteType = "L"
                    End If
                Else
                    strSiteType = "A"
                End If
            End If

            ' A logon-site user is limited to their own site whatever was decided above.
            If _USERSEC_GUIPURCH.LogonSiteUser = True Then
                strSiteType = "L"
            End If

            'build a datable from the site returned 
            With _dtSite
                .Clear()

                ' Clear removes rows but not columns, so this flag stops repeat calls from adding
                ' the columns a second time, which would throw.
                If _dtSiteColumnAdded = False Then
                    .Columns.Add("No", Type.GetType("System.String"))
                    .Columns.Add("Name", Type.GetType("System.String"))
                    .Columns.Add("Description", Type.GetType("System.String"))

                    .Columns.Add("Display", Type.GetType("System.String"))

                    ' The key on No lets the Find for "0000" below work; a repeated site number
                    ' from the records throws, and the outer Catch then leaves the table partly
                    ' filled.
                    .PrimaryKey = New DataColumn() {.Columns("No")}
                    _dtSiteColumnAdded = True
                End If

                'add a blank line to the site list
                Dim dr As DataRow
                ' The blank row has No set to an empty string and sorts to the top once the view
                ' is ordered by Display.
                dr = .NewRow
                dr.Item("No") = ""
                dr.Item("Name") = ""
                dr.Item("Description") = ""
                dr.Item("Display") = ""
                .Rows.Add(dr)

                '2011.04.18.1422d						
                If _SiteRecords.CurrentDist <> TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo Then
                    _SiteRecords.District = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
                    GlobalServerCalls.GetLocationRecord(_SiteRecords)
                End If

                ' A missing record array leaves just the blank row and the default site; UBound
                ' gives the last index, so the loop covers every record.
                If _SiteRecords.Records IsNot Nothing Then
                    For intIndex As Integer = 0 To UBound(_SiteRecords.Records)

                        'end 2011.04.18.1422d						
                        If strSiteType = "A" Then
                            dr = .NewRow
                            dr.Item("No") = _SiteRecords.Records(intIndex).No
                            dr.Item("Name") = _SiteRecords.Records(intIndex).Name
                            dr.Item("Description") = _SiteRecords.Records(intIndex).Description
                            dr.Item("Display") = _SiteRecords.Records(intIndex).Display
                            .Rows.Add(dr)
                        End If

                        'user level setup 
                        If strSiteType = "U" Then
                            If _USERSEC_PXSITE.ValidSite(_SiteRecords.Records(intIndex).No) = True Then
                                dr = .NewRow
                                dr.Item("No") = _SiteRecords.Records(intIndex).No
                                dr.Item("Name") = _SiteRecords.Records(intIndex).Name
                                dr.Item("Description") = _SiteRecords.Records(intIndex).Description
                                dr.Item("Display") = _SiteRecords.Records(intIndex).Display
                                .Rows.Add(dr)
                            End If
                        End If

                        'logon site setup 
                        If strSiteType = "L" Then
                            ' Compares the record number with the logon site, so at most the rows
                            ' matching that one number are added.
                            If _SiteRecords.Records(intIndex).No = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite Then
                                dr = .NewRow
                                dr.Item("No") = _SiteRecords.Records(intIndex).No
                                dr.Item("Name") = _SiteRecords.Records(intIndex).Name
                                dr.Item("Description") = _SiteRecords.Records(intIndex).Description
                                dr.Item("Display") = _SiteRecords.Records(intIndex).Display
                                .Rows.Add(dr)
                            End If
                        End If
                    Next
                End If

                ' The default site is added only if the records did not already supply "0000",
                ' which would otherwise break the primary key.
                If _dtSite.Rows.Find("0000") Is Nothing Then
                    dr = .NewRow
                    dr.Item("No") = "0000"
                    dr.Item("Name") = "Default Site"
                    dr.Item("Description") = "0000 - Default Site"
                    dr.Item("Display") = "Default Site (0000)"
                    .Rows.Add(dr)
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub


#End Region 'Methods

End Class
