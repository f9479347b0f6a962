' Handles the server's reply packets for the change-PO-cancel form and turns them into form state.
' ProcessDatabaseReturn branches on the header's command, then option, then status code. Status
' "01" resets the target field or table. Status "02" carries fixed-width records in strInfo.
' Status "03", "04" or any other code ends the exchange by clearing the status text, detaching the
' handlers through remDatabaseEventHandles and setting _IsProcessing to False. HandleTimeout
' detaches the same two handlers when the server does not answer, and _RecordPointer is shared by
' every list-building branch and reset by each begin packet.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.Databases.GLDSYS

Partial Public Class frmChangeCancel
    Inherits Form

#Region "Class Level Variables"

#End Region

#Region "Database Connectivity"
    ''' <summary>
    ''' Handler for the shared client's NotifyProcessCommand event. It only runs while attached, and
    ''' each ending branch detaches it, so every new request needs it attached again before replies
    ''' arrive.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        ' The header's record size and count drive the slicing below. Record n of a data packet
        ' starts at character 1 + (n-1) * intRecSize, so a size of 200 with three records gives
        ' slices starting at 1, 201 and 401.
        Dim intRecSize As Integer = MH.strRec_Size
        Dim intNumRecs As Integer = MH.strNum_Recs
        Dim i As Integer

        ' Three-level dispatch on command, option and status. A combination not listed here, such
        ' as command "04" with an option other than "06", matches no branch and changes nothing:
        ' the handlers stay attached and _IsProcessing keeps its value.
        Select Case MH.strCmd
            ' Count reply for option "06": only the data packet carries information, and the begin
            ' packet resets _booPOAutoNumbered so a reply without data leaves it False.
            Case "04"       'Get Count
                Select Case MH.strOption
                    Case "06"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                _booPOAutoNumbered = False
                            Case "02"
                                _IsProcessing = True
                                ' Characters 8 to 11 of strInfo must read exactly "AUTO"; anything
                                ' else, including a shorter string, sets the flag False.
                                If Mid(strInfo, 8, 4) = "AUTO" Then
                                    _booPOAutoNumbered = True
                                Else
                                    _booPOAutoNumbered = False
                                End If
                            ' Statuses "03" and "04" end the exchange the same way. The status
                            ' line is cleared, the handlers are detached, and the busy flag is
                            ' cleared last.
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            ' Any other status is shown as an error and still ends the exchange,
                            ' so the form is not left with _IsProcessing set.
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            ' Multiple-record command: option "02" fills the PO quick-view array, and option "18"
            ' reads the requisition autonumber flag.
            Case "05"       'Get Multiple Records
                Select Case MH.strOption
                    Case "02"       'Po Quick View
                        Select Case MH.strStatus
                            Case "01"       'Begin MSG
                                _IsProcessing = True
                                ' ReDim to a single element together with a pointer of -1 means
                                ' the first record increments the pointer to 0 and fills that
                                ' slot. The array index therefore equals the record's position in
                                ' the reply.
                                ReDim _POQuickViewText(0)
                                _RecordPointer = (-1)
                            Case "02"       'Returning Data
                                ' Set on every data packet, before the record count is checked, so
                                ' it is True even when the packet holds zero records.
                                _booPOQuickViewHasData = True
                                If intNumRecs > 0 Then
                                    ' Quick-view records use a fixed 120-character stride rather
                                    ' than intRecSize. The fields are type at 1-2, subtype at 3-4,
                                    ' line number at 5-8 and text at 21-120; characters 9-20 are
                                    ' not read. The second record therefore starts at 121 and its
                                    ' text at 141.
                                    Dim intPointer As Integer = 1
                                    For i = 1 To intNumRecs
                                        _RecordPointer += 1
                                        ReDim Preserve _POQuickViewText(_RecordPointer)
                                        _POQuickViewText(_RecordPointer).Type = Mid(strInfo, intPointer, 2)
                                        _POQuickViewText(_RecordPointer).SubType = Mid(strInfo, intPointer + 2, 2)
                                        _POQuickViewText(_RecordPointer).LineNumber = Mid(strInfo, intPointer + 4, 4)
                                        _POQuickViewText(_RecordPointer).Text = Mid(strInfo, intPointer + 20, 100)
                                        intPointer += 120
                                    Next
                                End If
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    ' Same autonumber test as the count reply, but it reads characters 9 to 12 and
                    ' sets the requisition flag instead of the PO flag.
                    Case "18"
                        Select Case MH.strStatus
                            Case "01"       'Begin MSG
                                _IsProcessing = True
                                _booRQAutoNumbered = False
                            Case "02"
                                _IsProcessing = True
                                If Mid(strInfo, 9, 4) = "AUTO" Then
                                    _booRQAutoNumbered = True
                                Else
                                    _booRQAutoNumbered = False
                                End If
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            ' Notes-existence reply: the first three characters of the data are Y/N markers for
            ' PO, RQ and PM notes, in that order.
            Case "06"       'Notes
                Select Case MH.strOption
                    Case "01"
                        Select Case MH.strStatus
                            Case "01"       'Begin MSG
                                _IsProcessing = True
                                ' All three flags start False, and the data packet can only raise
                                ' them. For example, strInfo "YNY" leaves PO and PM notes True and
                                ' RQ notes False.
                                _booPONotesExist = False
                                _booRQNotesExist = False
                                _booPMNotesExist = False
                            Case "02"       'RecData
                                If Mid(strInfo, 1, 1) = "Y" Then
                                    _booPONotesExist = True
                                End If
                                If Mid(strInfo, 2, 1) = "Y" Then
                                    _booRQNotesExist = True
                                End If
                                If Mid(strInfo, 3, 1) = "Y" Then
                                    _booPMNotesExist = True
                                End If
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                ' Only this branch and the vendor lookup also show strInfo to the
                                ' user in a message box on status "04".
                                MsgBox(strInfo, vbOKOnly, "Change PO Cancel")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            Case "12"
                Select Case MH.strOption
                    Case "02"       'Po Master
                        Select Case MH.strStatus
                            Case "01"       'Begin MSG
                                _IsProcessing = True
                                ' _EditPOType defaults to "N". A data packet with no records exits
                                ' early and keeps that default; otherwise the first character of
                                ' strInfo replaces it.
                                _EditPOType = "N"
                            Case "02"       'RecData
                                _IsProcessing = True
                                If intNumRecs <= 0 Then Exit Sub
                                _EditPOType = Mid(strInfo, 1, 1)
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            ' Browse lists: option "01" fills the ship-to table, "02" the commodity table, "03"
            ' the message library and "04" the routing groups.
            Case "13"
                Select Case MH.strOption
                    Case "01" 'Ship to address
                        Select Case MH.strStatus
                            Case "01"       'Begin MSG
                                _IsProcessing = True
                                Dim dtShippingAddress As DataTable
                                Dim drShippingAddress As DataRow

                                ' The local variable refers to the same DataTable object as
                                ' _dtShippingAddress, so everything below changes the form's
                                ' table. Setting the local to Nothing afterwards only drops the
                                ' local reference.
                                dtShippingAddress = _dtShippingAddress

                                dtShippingAddress.Clear()
                                dtShippingAddress.Columns.Add("RefDist", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("RefNo", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("District", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("ShipText1", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("ShipText2", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("ShipText3", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("ShipText4", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("ShipText5", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("ShipText6", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("ShipText", Type.GetType("System.String"))
                                dtShippingAddress.Columns.Add("Display", Type.GetType("System.String"))
                                dtShippingAddress.PrimaryKey = New DataColumn() {_dtShippingAddress.Columns("RefNo")}

                                ' A blank placeholder row is added first, so row 0 of the table is
                                ' empty with key "" and the real ship-to rows follow from row 1.
                                drShippingAddress = dtShippingAddress.NewRow()

                                drShippingAddress("RefDist") = ""
                                drShippingAddress("RefNo") = ""
                                drShippingAddress("District") = ""
                                drShippingAddress("ShipText1") = ""
                                drShippingAddress("ShipText2") = ""
                                drShippingAddress("ShipText3") = ""
                                drShippingAddress("ShipText4") = ""
                                drShippingAddress("ShipText5") = ""
                                drShippingAddress("ShipText6") = ""
                                drShippingAddress("ShipText") = ""
                                drShippingAddress("Display") = ""

                                dtShippingAddress.Rows.Add(drShippingAddress)

                                dtShippingAddress = Nothing

                                ' Reset like the quick-view array, so the first record lands in
                                ' index 0. Because of the placeholder row, table row n corresponds
                                ' to _browseShipLocation index n-1.
                                _RecordPointer = (-1)
                                ReDim _browseShipLocation(0)

                            Case "02"       'Returning Data
                                ' With no records the table stays as the begin packet built it,
                                ' placeholder row only.
                                If intNumRecs <= 0 Then Exit Sub

                                Dim i1 As Integer = 0
                                Dim i2 As Integer = 1
                                Dim i3 As Integer = intNumRecs
                                Dim oShipping As D_SHIP_ADDRESS
                                Dim dtShippingAddress As DataTable
                                Dim drShippingAddress As DataRow

                                ' Each pass slices one intRecSize-wide record starting at i2 and
                                ' parses it according to the proxy's server data type. The value
                                ' returned by FromString replaces the freshly created instance.
                                For i1 = 1 To i3
                                    oShipping = New D_SHIP_ADDRESS("Initialize")
                                    oShipping = oShipping.FromString(Mid$(strInfo, i2, intRecSize), EntryPoint._MySocketProxy.ServerDataType)
                                    dtShippingAddress = _dtShippingAddress
                                    drShippingAddress = dtShippingAddress.NewRow()

                                    drShippingAddress("RefDist") = oShipping.DsdRefDist
                                    drShippingAddress("RefNo") = oShipping.DsdNo
                                    drShippingAddress("District") = oShipping.DsdDiNo
                                    drShippingAddress("ShipText1") = oShipping.DsdShipText(0)
                                    drShippingAddress("ShipText2") = oShipping.DsdShipText(1)
                                    drShippingAddress("ShipText3") = oShipping.DsdShipText(2)
                                    drShippingAddress("ShipText4") = oShipping.DsdShipText(3)
                                    drShippingAddress("ShipText5") = oShipping.DsdShipText(4)
                                    drShippingAddress("ShipText6") = oShipping.DsdShipText(5)
                                    ' ShipText joins the six address lines with CRLF for a
                                    ' multi-line view. Display is line one plus the number, so a
                                    ' first line "WAREHOUSE A" with DsdNo "12" gives "WAREHOUSE A
                                    ' (12)".
                                    drShippingAddress("ShipText") = oShipping.DsdShipText(0) & vbCrLf & oShipping.DsdShipText(1) & vbCrLf & oShipping.DsdShipText(2) & vbCrLf & oShipping.DsdShipText(3) & vbCrLf & oShipping.DsdShipText(4) & vbCrLf & oShipping.DsdShipText(5)
                                    drShippingAddress("Display") = oShipping.DsdShipText(0) & " (" & oShipping.DsdNo & ")"
                                    dtShippingAddress.Rows.Add(drShippingAddress)

                                    ' The array grows by one per record, in the same order rows
                                    ' are added to the table, which keeps the row/index offset of
                                    ' one fixed.
                                    _RecordPointer += 1
                                    ReDim Preserve _browseShipLocation(_RecordPointer)
                                    _browseShipLocation(_RecordPointer) = oShipping.DsdNo
                                    dtShippingAddress = Nothing
                                    i2 += intRecSize
                                Next
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "02" 'AP Master
                        Select Case MH.strStatus
                            Case "01"       'Begin MSG
                                _IsProcessing = True

                                Dim DTAPMaster As DataTable
                                Dim DRAPMaster As DataRow

                                ' Builds _dtCommodity with the same pattern: a placeholder row
                                ' keyed "" first, then one row per record, keyed by Code.
                                DTAPMaster = _dtCommodity

                                DTAPMaster.Clear()
                                DTAPMaster.Columns.Add("District", Type.GetType("System.String"))
                                DTAPMaster.Columns.Add("Code", Type.GetType("System.String"))
                                DTAPMaster.Columns.Add("Name", Type.GetType("System.String"))
                                DTAPMaster.Columns.Add("NameAbbr", Type.GetType("System.String"))
                                DTAPMaster.Columns.Add("AuditDate", Type.GetType("System.String"))
                                DTAPMaster.Columns.Add("AuditID", Type.GetType("System.String"))
                                DTAPMaster.Columns.Add("AuditTime", Type.GetType("System.String"))
                                DTAPMaster.PrimaryKey = New DataColumn() {DTAPMaster.Columns("Code")}
                                ' With CaseSensitive set, codes that differ only in letter case
                                ' count as distinct keys and distinct lookups.
                                DTAPMaster.CaseSensitive = True

                                DRAPMaster = DTAPMaster.NewRow()

                                DRAPMaster("District") = ""
                                DRAPMaster("Code") = ""
                                DRAPMaster("Name") = ""
                                DRAPMaster("NameAbbr") = ""
                                DRAPMaster("AuditDate") = ""
                                DRAPMaster("AuditID") = ""
                                DRAPMaster("AuditTime") = ""

                                DTAPMaster.Rows.Add(DRAPMaster)

                                DTAPMaster = Nothing

                                ' No browse array is kept for the commodity list; only the shared
                                ' pointer is reset.
                                _RecordPointer = -1

                            Case "02"       'Returning Data
                                If intNumRecs <= 0 Then Exit Sub

                                Dim i1 As Integer = 0
                                Dim i2 As Integer = 1
                                Dim i3 As Integer = intNumRecs
                                Dim oCommodity As M_COMMODITY

                                Dim DTAPMaster As DataTable
                                Dim DRAPMaster As DataRow

                                For i1 = 1 To i3
                                    oCommodity = New M_COMMODITY("Initialize")
                                    oCommodity = oCommodity.FromString(Mid$(strInfo, i2, intRecSize), EntryPoint._MySocketProxy.ServerDataType)

                                    DTAPMaster = _dtCommodity
                                    DRAPMaster = DTAPMaster.NewRow()

                                    DRAPMaster("District") = oCommodity.CmtDist
                                    DRAPMaster("Code") = oCommodity.CmtCode
                                    DRAPMaster("Name") = oCommodity.CmtName
                                    DRAPMaster("NameAbbr") = oCommodity.CmtNameAbbr
                                    DRAPMaster("AuditDate") = oCommodity.CmtAuditDate
                                    DRAPMaster("AuditID") = oCommodity.CmtAuditId
                                    DRAPMaster("AuditTime") = oCommodity.CmtAuditTime
                                    DTAPMaster.Rows.Add(DRAPMaster)
                                    i2 += intRecSize
                                Next

                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "03" 'Message Library
                        Select Case MH.strStatus
                            Case "01"       'Begin MSG
                                _IsProcessing = True

                                Dim dtmessages As DataTable
                                Dim NewRow As DataRow

                                dtmessages = _dtMessages

                                dtmessages.Clear()
                                ' Any exception from the column and key setup is ignored. The
                                ' placeholder row is then added to whatever columns the table
                                ' already has.
                                Try
                                    dtmessages.Columns.Add("MsgId", Type.GetType("System.String"))
                                    dtmessages.Columns.Add("Text", Type.GetType("System.String"))
                                    dtmessages.PrimaryKey = New DataColumn() {_dtMessages.Columns("MsgId")}
                                    dtmessages.CaseSensitive = True
                                Catch ex As Exception

                                End Try

                                NewRow = dtmessages.NewRow()

                                NewRow("MsgId") = ""
                                NewRow("Text") = ""

                                dtmessages.Rows.Add(NewRow)

                                dtmessages = Nothing

                                ' Same reset as the ship-to list: the first non-blank message
                                ' fills index 0 of _browseMessages.
                                _RecordPointer = -1
                                ReDim _browseMessages(0)
                            Case "02"       'Returning Data
                                If intNumRecs <= 0 Then Exit Sub

                                Dim i1 As Integer = 0
                                Dim i2 As Integer = 1
                                Dim i3 As Integer = intNumRecs
                                Dim oMessage As D_MSG_LIBRARY

                                Dim dtmessages As DataTable
                                Dim NewRow As DataRow

                                For i1 = 1 To i3
                                    oMessage = New D_MSG_LIBRARY("Initialize")
                                    oMessage = oMessage.FromString(Mid$(strInfo, i2, intRecSize), EntryPoint._MySocketProxy.ServerDataType)

                                    dtmessages = _dtMessages
                                    ' Records whose MsgId is blank after trimming are skipped in
                                    ' both the table and _browseMessages. This keeps the two in
                                    ' step and keeps blank keys away from the placeholder's ""
                                    ' key. A kept record stores its ten text lines as one
                                    ' CRLF-joined Text value.
                                    If oMessage.MsgId.Trim <> "" Then
                                        NewRow = dtmessages.NewRow()

                                        NewRow("MsgId") = oMessage.MsgId
                                        NewRow("Text") = oMessage.MsgTxt(0) & vbCrLf & oMessage.MsgTxt(1) & vbCrLf & oMessage.MsgTxt(2) & vbCrLf & oMessage.MsgTxt(3) & vbCrLf & oMessage.MsgTxt(4) & vbCrLf & oMessage.MsgTxt(5) & vbCrLf & oMessage.MsgTxt(6) & vbCrLf & oMessage.MsgTxt(7) & vbCrLf & oMessage.MsgTxt(8) & vbCrLf & oMessage.MsgTxt(9)

                                        dtmessages.Rows.Add(NewRow)

                                        _RecordPointer += 1
                                        ReDim Preserve _browseMessages(_RecordPointer)
                                        _browseMessages(_RecordPointer) = oMessage.MsgId
                                    End If
                                    dtmessages = Nothing
                                    i2 = i2 + intRecSize
                                Next
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                    Case "04"
                        Select Case MH.strStatus
                            Case "01"       'Begin MSG
                                _IsProcessing = True

                                ' The default routing group is cleared at begin and set only from
                                ' the data. Unlike the other lists, no placeholder row is added,
                                ' so _dtRouting holds only server rows, keyed by Group.
                                _holdDefaultGroup = ""

                                Dim dtrouting As DataTable

                                dtrouting = _dtRouting
                                dtrouting.Clear()

                                Try
                                    dtrouting.Columns.Add("District", Type.GetType("System.String"))
                                    dtrouting.Columns.Add("User", Type.GetType("System.String"))
                                    dtrouting.Columns.Add("Group", Type.GetType("System.String"))

                                    dtrouting.PrimaryKey = New DataColumn() {dtrouting.Columns("Group")}
                                Catch ex As Exception

                                End Try

                                dtrouting = Nothing

                                _RecordPointer = (-1)
                            Case "02"       'Returning Data
                                If intNumRecs <= 0 Then Exit Sub

                                Dim i1 As Integer = 0
                                Dim i2 As Integer = 1
                                Dim i3 As Integer = intNumRecs
                                Dim oRouting As D_REQ_USER_GROUP
                                Dim dtrouting As DataTable
                                Dim drrouting As DataRow

                                For i1 = 1 To i3
                                    oRouting = New D_REQ_USER_GROUP("Initialize")
                                    oRouting = oRouting.FromString(Mid$(strInfo, i2, intRecSize), EntryPoint._MySocketProxy.ServerDataType)
                                    dtrouting = _dtRouting
                                    drrouting = dtrouting.NewRow()

                                    drrouting("District") = oRouting.RqugDiUser
                                    drrouting("User") = oRouting.RqugUser
                                    drrouting("Group") = oRouting.RqugGroup

                                    dtrouting.Rows.Add(drrouting)

                                    ' When several records are marked primary, the last one
                                    ' processed wins. When none is marked, _holdDefaultGroup stays
                                    ' empty.
                                    If oRouting.RqugPrimary = "Y" Then
                                        _holdDefaultGroup = oRouting.RqugGroup
                                    End If

                                    i2 += intRecSize
                                Next
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
            Case "50"
                Select Case MH.strOption
                    Case "21"
                        Select Case MH.strStatus
                            Case "01"       'Begin MSG
                                _IsProcessing = True
                                ' Vendor lookup: _booNoVendor starts False and becomes True only
                                ' on status "04" or an unknown status, not when the data is empty.
                                _booNoVendor = False
                            Case "02"       'RecData
                                _IsProcessing = True
                                If intNumRecs <= 0 Then Exit Sub
                                ' The whole data packet is parsed as one vendor rather than sliced
                                ' by record size. A packet with no records exits first and keeps
                                ' whatever _Vendor held before, since the begin packet does not
                                ' reset it.
                                _Vendor = _Vendor.FromString(strInfo, EntryPoint._MySocketProxy.ServerDataType)
                            Case "03" 'End Msg
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                _booNoVendor = True
                                MsgBox(strInfo, vbOKOnly, "Change PO Cancel")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                _booNoVendor = True
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Detaches both server-event handlers so later packets and timeouts no longer reach this form,
    ''' swallowing any exception. Both removals share one Try block, while HandleTimeout wraps each
    ''' in its own.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the shared client's NotifyServerTimeout event. It detaches both handlers, each in
    ''' its own Try so one failing removal does not stop the other, then clears the busy flag, shows
    ''' a timeout message and closes the progress display.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch ex As Exception

        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

        ' Cleared only after both handlers are detached, the same order as the ending branches of
        ' ProcessDatabaseReturn. Once the flag reads False, a late reply is no longer delivered to
        ' this form.
        _IsProcessing = False

        DisplayStatus("Server timed out")
        Try
            ' Any error from closing the progress display is ignored, so the timeout handling
            ' still completes.
            CloseProgress()
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
