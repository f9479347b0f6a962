' Fills the header form's combo boxes from in-memory DataTables. The tables are the fixed Yes/No
' and confirmation-message lists, a site list narrowed by the user's security settings, and buyer,
' shipping location, commodity, routing, message and order type lists that other members of the
' form fetch. Each list follows the same steps: build or fetch its table, set a sort on the
' table's DefaultView, bind it to a box with a key column and a display column, then try to select
' the first row. The buyer and order type steps wait, pumping Windows messages, until
' booM_Buyer_Master and booM_PO_Type become True, so whatever fills those tables must also set
' those flags. Most failures are swallowed so that one bad list does not stop the rest, though the
' site and shipping steps show the error in a message box.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass

Partial Public Class frmChangeHeader
    Inherits System.Windows.Forms.Form

#Region "Form Setup"

    ''' <summary>
    ''' Builds every drop-down in a fixed order, top to bottom. A step that fails inside its own Try
    ''' leaves that box unbound or partly filled, and the steps after it still run.
    ''' </summary>
    Private Sub LoadDropDowns()
        ' These three strings are reused by each sort step. For example, "Display" and " ASC"
        ' passed through "{0} {1}" give "Display  ASC", with two spaces, because strSort already
        ' starts with one.
        Dim strTable As String = ""
        Dim strSort As String = ""
        Dim strStmt As String = ""

        'Build release dropdown.
        With _dtReleased
            ' Key holds the value kept for the order and Description holds the text the user sees.
            ' Every hand-built list in this file binds through such a pair.
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            Dim NewRow As DataRow

            ' In add mode, "Y" is offered only when AlwaysCheckApproval is False. In any other
            ' mode it is always offered. So a new order for a user who must always go through
            ' approval can only be saved as not released.
            If Me.Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.AddMode Then
                'This check is only for new PO's, for change we allow this option
                'regardless of the Always Check Approval flag.
                If _USERSEC_PXENCM.AlwaysCheckApproval = False Then
                    NewRow = .NewRow()
                    NewRow("Key") = "Y"
                    NewRow("Description") = "Yes"
                    .Rows.Add(NewRow)
                End If
            Else
                NewRow = .NewRow()
                NewRow("Key") = "Y"
                NewRow("Description") = "Yes"
                .Rows.Add(NewRow)
            End If

            ' "N" is added last. When "Y" is left out it becomes the only row, and index 0 selects
            ' it. Otherwise "Y" at index 0 is the default.
            NewRow = .NewRow()
            NewRow("Key") = "N"
            NewRow("Description") = "No"
            .Rows.Add(NewRow)

        End With

        With cboReleased
            .Clear()
            .DataSource = _dtReleased
            .ValueMember = "Key"
            .DisplayMember = "Description"
            ' Any exception from selecting the first row is discarded, so an empty list leaves the
            ' box without a selection instead of ending the load. The same guard follows every
            ' binding below.
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        'Build confirm msg dropdown.
        With _dtConfirmMsg
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            Dim NewRow As DataRow

            ' Keys are two-digit strings. "00" is always first, so the default selection is no
            ' confirmation message.
            NewRow = .NewRow()
            NewRow("Key") = "00"
            NewRow("Description") = "0 - No confirmation message"
            .Rows.Add(NewRow)

            NewRow = .NewRow()

            NewRow = .NewRow()
            NewRow("Key") = "01"
            ' Entries 01 to 03 are always present. Their text comes from
            ' UserSecurityManager.USERSEC_POXCMTxx rather than being fixed here.
            NewRow("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message1 'Note: the numbers and dash were requested to be stripped out of the front.
            .Rows.Add(NewRow)

            NewRow = .NewRow()
            NewRow("Key") = "02"
            NewRow("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message2
            .Rows.Add(NewRow)

            NewRow = .NewRow()
            NewRow("Key") = "03"
            NewRow("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message3
            .Rows.Add(NewRow)

            ' Entries 04 to 08 each appear only when MaxConfrimMsgNum reaches that number. For
            ' example, a value of 6 yields keys 00 through 06, which is seven rows.
            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 4 Then
                NewRow = .NewRow()
                NewRow("Key") = "04"
                NewRow("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message4
                .Rows.Add(NewRow)
            End If

            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 5 Then
                NewRow = .NewRow()
                NewRow("Key") = "05"
                NewRow("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message5
                .Rows.Add(NewRow)
            End If

            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 6 Then
                NewRow = .NewRow()
                NewRow("Key") = "06"
                NewRow("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message6
                .Rows.Add(NewRow)
            End If

            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 7 Then
                NewRow = .NewRow()
                NewRow("Key") = "07"
                NewRow("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message7
                .Rows.Add(NewRow)
            End If

            If _USERSEC_PXENCM.MaxConfrimMsgNum >= 8 Then
                NewRow = .NewRow()
                NewRow("Key") = "08"
                NewRow("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message8
                .Rows.Add(NewRow)
            End If

            ' Entry 09 is added only when the value equals 9 exactly.
            If _USERSEC_PXENCM.MaxConfrimMsgNum = 9 Then
                NewRow = .NewRow()
                NewRow("Key") = "09"
                NewRow("Description") = UserSecurityManager.USERSEC_POXCMTxx.Message9
                .Rows.Add(NewRow)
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

        'Build site dropdown.
        BuildDatatableForSite()

        strTable = "Display"
        strSort = " ASC"
        strStmt = "{0} {1}"
        Try
            ' The blank first row has an empty Display, so with this ascending sort it comes first
            ' in the view the box binds to. Index 0 therefore selects no site rather than a real
            ' one.
            _dtSite.DefaultView.Sort = String.Format(strStmt, strTable, strSort)
        Catch ex As Exception
            'ignore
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

        'Build Buyer dropdown.
        While booM_Buyer_Master = False
            Application.DoEvents()
        End While
        strTable = "Description"
        strSort = " ASC"
        strStmt = "{0} {1}"
        Try
            _dtM_Buyer_Master.DefaultView.Sort = String.Format(strStmt, strTable, strSort)
        Catch ex As Exception
            'ignore
        End Try

        With cboBuyer
            .Clear()
            ' Buyers are shown by Description, but the value read back from the box is BuyBuyer.
            .DataSource = _dtM_Buyer_Master
            .ValueMember = "BuyBuyer"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        ' Records whether the shipping table already holds the RefNo 0000 entry, so the
        ' placeholder is never added twice.
        Dim booFoundDefaultShipLoc As Boolean
        booFoundDefaultShipLoc = False

        Try
            ' Everything from fetching the shipping locations through binding cboShipLoc shares
            ' this outer Try, so any failure in that span shows its message and skips the rest of
            ' the shipping setup.
            GetShippingLocations()
            'Add in ship location 0000 to dt if not found.
            Dim dv As DataView

            Try
                Dim strFilter As String = "RefNo = '0000'"
                ' The view counts rows whose RefNo is '0000'. If building the view throws, the
                ' flag keeps its False value and the placeholder is still added.
                dv = New DataView(_dtShippingAddress, strFilter, "RefNo", DataViewRowState.CurrentRows)
                If dv.Count = 0 Then
                    booFoundDefaultShipLoc = False
                Else
                    booFoundDefaultShipLoc = True
                End If
            Catch ex As Exception
                'ignore just record does not exist
            End Try

            If booFoundDefaultShipLoc = False Then
                ' The placeholder fills every column with text, and its Display follows the "text
                ' (RefNo)" pattern used by the other rows.
                Dim newrow As DataRow = _dtShippingAddress.NewRow
                newrow("RefDist") = ""
                newrow("RefNo") = "0000"
                newrow("District") = ""
                newrow("ShipText1") = "*No Shipping Location*"
                newrow("ShipText2") = ""
                newrow("ShipText3") = ""
                newrow("ShipText4") = ""
                newrow("ShipText5") = ""
                newrow("ShipText6") = ""
                newrow("ShipText") = ""
                newrow("Display") = "*No Shipping Location* (0000)"

                _dtShippingAddress.Rows.Add(newrow)
            End If

            strTable = "ShipText1"
            strSort = " ASC"
            strStmt = "{0} {1}"
            Try
                ' Shipping locations are sorted by their first text line rather than by RefNo or
                ' Display.
                _dtShippingAddress.DefaultView.Sort = String.Format(strStmt, strTable, strSort)
            Catch ex As Exception
                'ignore
            End Try

            ' Runs only after the table is sorted and holds the 0000 row, and before the box is
            ' bound to it.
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
            ' Only the shipping block reports its errors. The commodity block below swallows them
            ' silently.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            ' The commodity codes are fetched here and then sorted by Name, and the box is bound
            ' on Code.
            GetCommodityCodes()
            strTable = "Name"
            strSort = " ASC"
            strStmt = "{0} {1}"
            Try
                _dtCommodity.DefaultView.Sort = String.Format(strStmt, strTable, strSort)
            Catch ex As Exception
                'ignore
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

        ' Routing is bound only when routing is enabled, as decided inside LoadRoutingGroups.
        LoadRoutingGroups()

        strTable = "MsgId"
        strSort = " ASC"
        strStmt = "{0} {1}"
        Try
            ' This sort is applied to _dtMessages before GetMessages runs in the next block.
            _dtMessages.DefaultView.Sort = String.Format(strStmt, strTable, strSort)
        Catch ex As Exception
            'ignore
        End Try

        Try
            GetMessages()
            ' The first beginning and ending messages are displayed before any of the ten message
            ' boxes are bound.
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

            Dim dtMessages As DataTable
            ' Each message box after cboBeg1 gets its own copy of the table. Boxes bound to one
            ' shared table would share a single currency position, so picking a message in one box
            ' would move all the others. The copies are taken now, so later changes to _dtMessages
            ' do not reach them.
            dtMessages = _dtMessages.Copy
            With cboBeg2
                .Clear()
                .DataSource = dtMessages
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            Dim dtMessages1 As DataTable
            dtMessages1 = _dtMessages.Copy
            With cboBeg3
                .Clear()
                .DataSource = dtMessages1
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            Dim dtMessages2 As DataTable
            dtMessages2 = _dtMessages.Copy
            With cboBeg4
                .Clear()
                .DataSource = dtMessages2
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            Dim dtMessages3 As DataTable
            dtMessages3 = _dtMessages.Copy
            With cboBeg5
                .Clear()
                .DataSource = dtMessages3
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            Dim dtMessages4 As DataTable
            dtMessages4 = _dtMessages.Copy
            ' The five ending-message boxes follow the same per-box copy pattern as the beginning
            ' boxes.
            With cboEnd1
                .Clear()
                .DataSource = dtMessages4
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            Dim dtMessages5 As DataTable
            dtMessages5 = _dtMessages.Copy
            With cboEnd2
                .Clear()
                .DataSource = dtMessages5
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            Dim dtMessages6 As DataTable
            dtMessages6 = _dtMessages.Copy
            With cboEnd3
                .Clear()
                .DataSource = dtMessages6
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            Dim dtMessages7 As DataTable
            dtMessages7 = _dtMessages.Copy
            With cboEnd4
                .Clear()
                .DataSource = dtMessages7
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

            Dim dtMessages8 As DataTable
            dtMessages8 = _dtMessages.Copy
            With cboEnd5
                .Clear()
                .DataSource = dtMessages8
                .ValueMember = "MsgId"
                .DisplayMember = "MsgId"
                Try
                    .SelectedIndex = 0
                Catch ex As Exception

                End Try
            End With

        Catch ex As Exception

        End Try

        'Build Order Type dropdown.
        While booM_PO_Type = False
            Application.DoEvents()
        End While
        strTable = "Description"
        strSort = " ASC"
        strStmt = "{0} {1}"
        Try
            _dtM_PO_Type.DefaultView.Sort = String.Format(strStmt, strTable, strSort)
        Catch ex As Exception
            'ignore
        End Try

        With cboPOType
            .Clear()
            .DataSource = _dtM_PO_Type
            ' Order types are shown by Description, and PotType is the value read back.
            .ValueMember = "PotType"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

    End Sub

    ''' <summary>
    ''' Does nothing visible unless booRoutingEnabled is True. It always returns an empty string,
    ''' whether routing ran, was skipped or failed.
    ''' </summary>
    Private Function LoadRoutingGroups() As String
        Dim strTable As String = ""
        Dim strSort As String = ""
        Dim strStmt As String = ""

        Try
            'Build Routing dropdown.
            If booRoutingEnabled = True Then

                ' Fetches the routing groups, then sorts and binds them on Group for both value
                ' and display. Unlike the other boxes, cboRouting is not cleared first.
                GetRoutingGroups()
                strTable = "Group"
                strSort = " ASC"
                strStmt = "{0} {1}"
                Try
                    _dtRouting.DefaultView.Sort = String.Format(strStmt, strTable, strSort)
                Catch ex As Exception
                    'ignore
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

        ' The reload flag is cleared on every path, including disabled routing and a swallowed
        ' failure, so a caller testing it will not retry.
        _booNeedToReloadRouting = False

        Return ""

    End Function

    ''' <summary>
    ''' Decides one access type from the user's security flags, then rebuilds _dtSite from a blank
    ''' row, the location records for the user's district filtered by that type, and site 0000.
    ''' </summary>
    Private Sub BuildDatatableForSite()
        'Build this to Load Sites based on user level
        '1. User is Super User or Corporate level - User has access to create orders for sites other than 0000 or no specific site setup in the PP10 screen.
        'AdditionalSitesAllowed = True (determined at credential level).
        '
        '2. User has specific sites setup in the PP10 screen but does not have access to other sites. In this case 
        'we also need to provide 0000.
        '
        '3. User must be a site user as determined by flag
        'OrderMustBeForSite = True (Determined by this option in use by the Settings.ini file).

        Try
            ' A keeps every record, U keeps records that _USERSEC_PXSITE.ValidSite accepts, and L
            ' keeps only the record whose No equals UserSite.
            Dim ChangingSiteAccessType As String = "A" 'A = All ;  U = Users Custom List +0000 ; L = Users Login Site

            'The AdditionalSitesAllowed really needs to affect two areas as well, 1 the sites shoes and 2 the shipping address show.

            Select Case True
                ' Select Case True runs the first branch whose test is True. When the user has
                ' site table entries, a remote entry user gets A only with RemoteSiteOverride, and
                ' everyone else is limited to U.
                Case _USERSEC_PXSITE.SiteTableFilled = True
                    'Select Case 2 - We have special entries for this user, we we may narrow the scope of 
                    'avalable sites.
                    If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
                        'The user is for remote entry containing the PXUsrAsgn, display mode is specific to remote security.
                        If _USERSEC_PXENCD.RemoteSiteOverride = True Then
                            'Site Overrides the location.
                            ChangingSiteAccessType = "A"
                        Else
                            ChangingSiteAccessType = "U"
                        End If
                    Else
                        'The User is a Local User but has PXUsrAsgn data.
                        'Just restrict access to the assigned sites.
                        ChangingSiteAccessType = "U"
                    End If

                ' With no site table entries, a remote entry user gets A with the override and L
                ' without it, and a local user gets A.
                Case Else
                    'Select case 1 and 3, we have basically no special entries for this user.

                    If _USERSEC_GUIPURCH.RemoteEntryUser = True Then
                        'The user is for remote entry
                        If _USERSEC_PXENCD.RemoteSiteOverride = True Then
                            'Site Overrides the location.
                            ChangingSiteAccessType = "A"
                        Else
                            ChangingSiteAccessType = "L"
                        End If
                    Else
                        ChangingSiteAccessType = "A"
                    End If

            End Select

            ' A logon-site user is forced to L after the choice above. For example, a remote user
            ' with site entries and RemoteSiteOverride first gets A, then ends with L here.
            If _USERSEC_GUIPURCH.LogonSiteUser = True Then
                ChangingSiteAccessType = "L"
            End If

            With _dtSite
                .Clear()
                ' Clear removes rows but keeps columns, and adding a column whose name already
                ' exists would throw. The flag makes the columns and key get built only on the
                ' first call. The primary key on No is what Rows.Find needs below, and it makes
                ' adding a row with a duplicate No throw.
                If _dtSiteColumnAdded = False Then
                    .Columns.Add("No", Type.GetType("System.String"))
                    .Columns.Add("Name", Type.GetType("System.String"))
                    .Columns.Add("Description", Type.GetType("System.String"))
                    .Columns.Add("Display", Type.GetType("System.String"))
                    .PrimaryKey = New DataColumn() {.Columns("No")}
                    _dtSiteColumnAdded = True
                End If

                ' The blank row gives the box an empty choice, which is the one selected after
                ' sorting.
                Dim newrow As DataRow = .NewRow
                newrow("No") = ""
                newrow("Name") = ""
                newrow("Description") = ""
                newrow("Display") = ""

                .Rows.Add(newrow)

                ' Location records are fetched again only when the cached district differs from
                ' UserDiNo. Otherwise _SiteRecords is reused from an earlier call.
                If _SiteRecords.CurrentDist <> UserDiNo Then
                    _SiteRecords.District = UserDiNo
                    GlobalServerCalls.GetLocationRecord(_SiteRecords)
                End If

                If Not _SiteRecords.Records Is Nothing Then
                    ' UBound gives the last index, so every record is checked against the access
                    ' type. A record whose No duplicates an existing row throws, and the loop ends
                    ' in the Catch below.
                    For i = 0 To UBound(_SiteRecords.Records)

                        If ChangingSiteAccessType = "A" Then 'A = All sites for display.
                            newrow = .NewRow
                            newrow("No") = _SiteRecords.Records(i).No
                            newrow("Name") = _SiteRecords.Records(i).Name
                            newrow("Description") = _SiteRecords.Records(i).Description
                            newrow("Display") = _SiteRecords.Records(i).Display
                            .Rows.Add(newrow)
                        End If
                        If ChangingSiteAccessType = "U" Then 'U = ;  Users Call Site and Custom List.
                            If _USERSEC_PXSITE.ValidSite(_SiteRecords.Records(i).No) = True Then
                                newrow = .NewRow
                                newrow("No") = _SiteRecords.Records(i).No
                                newrow("Name") = _SiteRecords.Records(i).Name
                                newrow("Description") = _SiteRecords.Records(i).Description
                                newrow("Display") = _SiteRecords.Records(i).Display
                                .Rows.Add(newrow)
                            End If
                        End If
                        If ChangingSiteAccessType = "L" Then  'L = Only users call site as determined by logon.
                            If _SiteRecords.Records(i).No = UserSite Then
                                newrow = .NewRow
                                newrow("No") = _SiteRecords.Records(i).No
                                newrow("Name") = _SiteRecords.Records(i).Name
                                newrow("Description") = _SiteRecords.Records(i).Description
                                newrow("Display") = _SiteRecords.Records(i).Display
                                .Rows.Add(newrow)
                            End If
                        End If

                    Next
                End If

                'Always allow PO's for site 0000 even if we aready have one.
                If _dtSite.Rows.Find("0000") Is Nothing Then
                    ' Find looks up the primary key. Under A the records may already include 0000
                    ' and nothing is added, while under U or L it is usually filtered out and gets
                    ' added here.
                    newrow = .NewRow
                    newrow("No") = "0000"
                    newrow("Name") = "Default Site"
                    newrow("Description") = "0000 - Default Site"
                    newrow("Display") = "Default Site (0000)"

                    .Rows.Add(newrow)
                End If

            End With
        Catch ex As Exception
            ' After reporting the error, the rows already added stay in place. Site 0000 is added
            ' if the columns exist and it is missing, using the column order No, Name,
            ' Description, Display.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If _dtSiteColumnAdded AndAlso _dtSite.Rows.Find("0000") Is Nothing Then
                _dtSite.Rows.Add("0000", "Default Site", "0000 - Default Site", "Default Site (0000)")
            End If
        End Try
    End Sub

#End Region

End Class
