' Handles the server's replies for the purchase order copy form and turns fixed-width reply text
' into form state: flags, string arrays and DataTables. ProcessDatabaseReturn picks a branch from
' the header's command, option and status codes. Status "01" opens an exchange by setting
' _IsProcessing and resetting that request's state. Status "02" carries data records that are
' decoded and appended. Status "03", "04" or any other code ends the exchange: it clears the
' status text, detaches the handlers through remDatabaseEventHandles and clears _IsProcessing.
' HandleTimeout ends an exchange the same way when the server never answers.
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetControls.TELTANORControls
Imports TELTANORSystem.QSSNETShared.TextShared
Partial Public Class frmPOCopy
    Inherits System.Windows.Forms.Form

    'Datatables used to assign appropriate info to designated control(s)

    'Type used for passing values

    'boolean variable denoting if a vendor exists or not

    'Strings holding the shipping locations in browse

    'Strings holding the messages in browse

    Private Sub ProcessDatabaseReturn(ByVal sender As System.Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)
        ' Runs once per reply raised through _SCB.NotifyProcessCommand, the event it is detached
        ' from below. intLen is the width of one packed record in strInfo, and the branches that
        ' decode typed records slice strInfo by it. CInt throws if the header strings are not
        ' numeric.
        Dim intLen As Integer = CInt(MH.strRec_Size)
        ' intRecs is how many records sit back to back in strInfo. Each loop reads exactly that
        ' many slices. Mid returns an empty or short string past the end of the text, so a count
        ' larger than the data yields blank records rather than an error.
        Dim intRecs As Integer = CInt(MH.strNum_Recs)
        ' A command or option code with no matching Case changes nothing and leaves the handlers
        ' attached.
        Select Case MH.strCmd
            Case "04"
                Select Case MH.strOption
                    'Turn Purchase Order On
                    Case "06"
                        ' Every status block below follows the same pattern. "01" and "02" keep
                        ' _IsProcessing True. "03", "04" and any unknown code end the exchange,
                        ' clear the status line and detach the handlers, so no later reply or
                        ' timeout reaches this form until the handlers are attached again.
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' Reset at the start so a previous request's auto-numbering result
                                ' cannot carry over if no data record arrives.
                                _booPOAutoNumbered = False
                            Case "02"
                                _IsProcessing = True
                                ' Mid is 1-based, so characters 8 to 11 of the reply are compared.
                                ' A reply with "AUTO" at those positions sets the flag; any other
                                ' text, or a reply shorter than 11 characters, leaves it False.
                                If Mid(strInfo, 8, 4) = "AUTO" Then
                                    _booPOAutoNumbered = True
                                Else
                                    _booPOAutoNumbered = False
                                End If
                            Case "03"
                                ' Status "03" and "04" both end quietly here with an empty status
                                ' line; only the unknown-status branch shows a message.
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
            Case "05"
                Select Case MH.strOption
                    'Quick View Of Multiple Lines
                    Case "02"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' ReDim to a single element, together with _RecordPointer = -1,
                                ' means the first record is written to index 0. If no data
                                ' arrives, the array still holds one empty element.
                                ReDim _POQuickViewText(0)
                                _RecordPointer = -1
                            Case "02"
                                ' Set on any "02" reply, even when intRecs is zero.
                                _booPOQuickViewHasData = True
                                ' Quick view records are sliced at a fixed 120 characters, not at
                                ' intLen. Type is at characters 1-2, SubType at 3-4 and LineNumber
                                ' at 5-8; characters 9-20 are not read, and Text is 21-120. For
                                ' example, the second record starts at 121, so its text is
                                ' Mid(strInfo, 141, 100).
                                If intRecs > 0 Then
                                    Dim _int = 0
                                    Dim intPointer = 1
                                    Dim intTo As Integer = intRecs
                                    For _int = 1 To intTo
                                        ' _RecordPointer is not reset between "02" replies, so
                                        ' several data packets append to the same array. ReDim
                                        ' Preserve copies the whole array on each record.
                                        _RecordPointer += 1
                                        ReDim Preserve _POQuickViewText(_RecordPointer)
                                        _POQuickViewText(_RecordPointer).Type = Mid(strInfo, intPointer, 2)
                                        _POQuickViewText(_RecordPointer).SubType = Mid(strInfo, intPointer + 2, 2)
                                        ' The line number stays as its four raw characters and is
                                        ' not converted to a number.
                                        _POQuickViewText(_RecordPointer).LineNumber = Mid(strInfo, intPointer + 4, 4)
                                        _POQuickViewText(_RecordPointer).Text = Mid(strInfo, intPointer + 20, 100)
                                        intPointer = intPointer + 120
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
                    Case "18"
                        Select Case MH.strStatus
                            'Turn Requisition On
                            Case "01"
                                _IsProcessing = True
                                ' Reset at the start so a previous result cannot remain if the
                                ' data reply never comes.
                                _booRQAutoNumbered = False
                            Case "02"
                                _IsProcessing = True
                                ' The requisition reply is checked at characters 9 to 12, one
                                ' position later than the purchase order check above. Only an
                                ' exact "AUTO" there sets the flag.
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
            Case "06"
                Select Case MH.strOption
                    'Check to see if any notes exist (PO/RQ/PM)
                    Case "01"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' All three note flags are cleared at the start because the "02"
                                ' branch only ever sets them to True.
                                _booPONotesExist = False
                                _booRQNotesExist = False
                                _booPMNotesExist = False
                            Case "02"
                                ' The first three characters are per-type flags in the fixed order
                                ' PO, RQ, PM. Only "Y" sets a flag; anything else leaves it False.
                                ' Because flags are only raised, several "02" replies combine,
                                ' e.g. "YNN" followed by "NYN" leaves both PO and RQ True.
                                If Mid(strInfo, 1, 1) = "Y" Then _booPONotesExist = True
                                If Mid(strInfo, 2, 1) = "Y" Then _booRQNotesExist = True
                                If Mid(strInfo, 3, 1) = "Y" Then _booPMNotesExist = True
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                ' For this request a "04" status shows the reply text in a message
                                ' box captioned with _ScreenTitle. MsgBox blocks, so the handlers
                                ' are detached only after the user closes it.
                                MsgBox(strInfo, , _ScreenTitle)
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
                    'Do we need to edit commodity name/Does routing exist/Does ship location exist
                    Case "02"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' "N" is the default, kept when no data record arrives.
                                _EditPOType = "N"
                            Case "02"
                                _IsProcessing = True
                                ' Only the first character of the reply is kept; a reply with zero
                                ' records leaves the "N" default.
                                If intRecs > 0 Then _EditPOType = Mid(strInfo, 1, 1)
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
            Case "13"
                Select Case MH.strOption
                    Case "01"
                        Select Case MH.strStatus
                            'Ship To Location list
                            Case "01"
                                _IsProcessing = True
                                ' dt points at the same DataTable object as _dtShippingAddress, so
                                ' every change below applies to the field. Clear removes rows but
                                ' keeps the columns and key.
                                Dim dt As DataTable = _dtShippingAddress
                                dt.Clear()
                                dt.Columns.Add("RefDist", Type.GetType("System.String"))
                                dt.Columns.Add("RefNo", Type.GetType("System.String"))
                                dt.Columns.Add("District", Type.GetType("System.String"))
                                dt.Columns.Add("ShipText1", Type.GetType("System.String"))
                                dt.Columns.Add("ShipText2", Type.GetType("System.String"))
                                dt.Columns.Add("ShipText3", Type.GetType("System.String"))
                                dt.Columns.Add("ShipText4", Type.GetType("System.String"))
                                dt.Columns.Add("ShipText5", Type.GetType("System.String"))
                                dt.Columns.Add("ShipText6", Type.GetType("System.String"))
                                dt.Columns.Add("ShipText", Type.GetType("System.String"))
                                dt.Columns.Add("Display", Type.GetType("System.String"))

                                ' RefNo is the primary key, so Rows.Add raises a constraint error
                                ' if two rows share a RefNo. The blank row added next already
                                ' occupies the empty key.
                                Dim dc(0) As DataColumn
                                dc(0) = _dtShippingAddress.Columns("RefNo")
                                dt.PrimaryKey = dc

                                ' A blank row is added before any server data, so the table always
                                ' starts with one empty entry.
                                Dim dr As DataRow = dt.NewRow

                                dr("RefDist") = ""
                                dr("RefNo") = ""
                                dr("District") = ""
                                dr("ShipText1") = ""
                                dr("ShipText2") = ""
                                dr("ShipText3") = ""
                                dr("ShipText4") = ""
                                dr("ShipText5") = ""
                                dr("ShipText6") = ""
                                dr("ShipText") = ""
                                dr("Display") = ""
                                dt.Rows.Add(dr)
                                ' Setting dt to Nothing only drops the local reference;
                                ' _dtShippingAddress still holds the filled table.
                                dt = Nothing

                                ' Starting at -1 lets the first ship record land at index 0 of
                                ' _browseShipLocation. That array gets no blank entry, so array
                                ' index i matches table row i + 1.
                                _RecordPointer = -1

                                ReDim _browseShipLocation(0)
                            Case "02"
                                ' Each record is intLen characters wide. With intLen of 300, for
                                ' example, record 1 is Mid(strInfo, 1, 300) and record 2 is
                                ' Mid(strInfo, 301, 300).
                                If intRecs > 0 Then
                                    Dim _int = 0
                                    Dim intPointer = 1
                                    Dim intTo As Integer = intRecs
                                    For _int = 1 To intTo
                                        ' The "Initialize" instance serves only to call
                                        ' FromString, whose result replaces it. Parsing depends on
                                        ' the proxy's ServerDataType.
                                        Dim Ship As New D_SHIP_ADDRESS("Initialize")
                                        Ship = Ship.FromString(Mid(strInfo, intPointer, intLen), _MySocketProxy.ServerDataType)

                                        With _dtShippingAddress
                                            'Add to the browse
                                            Dim dr As DataRow = .NewRow

                                            dr("RefDist") = Ship.DsdRefDist
                                            dr("RefNo") = Ship.DsdNo
                                            dr("District") = Ship.DsdDiNo
                                            dr("ShipText1") = Ship.DsdShipText(0)
                                            dr("ShipText2") = Ship.DsdShipText(1)
                                            dr("ShipText3") = Ship.DsdShipText(2)
                                            dr("ShipText4") = Ship.DsdShipText(3)
                                            dr("ShipText5") = Ship.DsdShipText(4)
                                            dr("ShipText6") = Ship.DsdShipText(5)
                                            ' ShipText joins the six address lines with CR LF into
                                            ' one multi-line value, while the separate columns
                                            ' keep each line on its own.
                                            dr("ShipText") = Ship.DsdShipText(0) + vbCrLf + Ship.DsdShipText(1) + vbCrLf + _
                                                             Ship.DsdShipText(2) + vbCrLf + Ship.DsdShipText(3) + vbCrLf + _
                                                             Ship.DsdShipText(4) + vbCrLf + Ship.DsdShipText(5)
                                            ' The display text is the first address line followed
                                            ' by the RefNo in parentheses, e.g. "Main Dock
                                            ' (0012)".
                                            dr("Display") = Ship.DsdShipText(0) + " (" + Ship.DsdNo + ")"
                                            .Rows.Add(dr)

                                            _RecordPointer += 1
                                            ' Grows the parallel array by one so it keeps a RefNo
                                            ' for every data row added in this exchange, across
                                            ' all "02" packets.
                                            ReDim Preserve _browseShipLocation(_RecordPointer)

                                            'Add to the BrowseTypes
                                            _browseShipLocation(_RecordPointer) = Ship.DsdNo
                                        End With

                                        intPointer = intPointer + intLen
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
                    Case "02"
                        Select Case MH.strStatus
                            'Commodity List
                            Case "01"
                                _IsProcessing = True
                                Dim dt As DataTable
                                ' dt is the same object as _dtCommodity, so Clear and the column
                                ' changes act on the field itself.
                                dt = _dtCommodity
                                dt.Clear()

                                dt.Columns.Add("District", Type.GetType("System.String"))
                                dt.Columns.Add("Code", Type.GetType("System.String"))
                                dt.Columns.Add("Name", Type.GetType("System.String"))
                                dt.Columns.Add("NameAbbr", Type.GetType("System.String"))
                                dt.Columns.Add("AuditDate", Type.GetType("System.String"))
                                dt.Columns.Add("AuditID", Type.GetType("System.String"))
                                dt.Columns.Add("AuditTime", Type.GetType("System.String"))

                                Dim dc(0) As DataColumn
                                dc(0) = _dtCommodity.Columns("Code")
                                ' Code is the primary key and CaseSensitive is True, so "ab" and
                                ' "AB" count as different keys, while an exact repeat raises a
                                ' constraint error on Rows.Add.
                                dt.PrimaryKey = dc
                                dt.CaseSensitive = True

                                ' Blank first row with an empty Code, added the same way as in the
                                ' ship-to table.
                                Dim dr As DataRow = dt.NewRow

                                dr("District") = ""
                                dr("Code") = ""
                                dr("Name") = ""
                                dr("NameAbbr") = ""
                                dr("AuditDate") = ""
                                dr("AuditID") = ""
                                dr("AuditTime") = ""
                                dt.Rows.Add(dr)
                                dt = Nothing

                                ' Reset for consistency with the other lists. The commodity "02"
                                ' branch never reads _RecordPointer and keeps no browse array.
                                _RecordPointer = -1

                            Case "02"
                                If intRecs > 0 Then
                                    Dim _int = 0
                                    Dim intPointer = 1
                                    Dim intTo As Integer = intRecs
                                    For _int = 1 To intTo
                                        Dim Commodity As New M_COMMODITY("Initialize")
                                        ' Each slice of intLen characters is parsed into one
                                        ' commodity record, and intPointer then moves by intLen to
                                        ' the next one.
                                        Commodity = Commodity.FromString(Mid(strInfo, intPointer, intLen), _MySocketProxy.ServerDataType)

                                        With _dtCommodity
                                            Dim dr As DataRow = .NewRow
                                            dr("District") = Commodity.CmtDist
                                            dr("Code") = Commodity.CmtCode
                                            dr("Name") = Commodity.CmtName
                                            dr("NameAbbr") = Commodity.CmtNameAbbr
                                            dr("AuditDate") = Commodity.CmtAuditDate
                                            dr("AuditID") = Commodity.CmtAuditId
                                            dr("AuditTime") = Commodity.CmtAuditTime
                                            .Rows.Add(dr)

                                        End With

                                        intPointer = intPointer + intLen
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
                    Case "03"
                        Select Case MH.strStatus
                            'Message Information
                            Case "01"
                                _IsProcessing = True
                                ' Unlike the ship-to and commodity branches, the column and key
                                ' setup is wrapped in a Try that swallows any exception.
                                ' Columns.Add throws when a column of that name already exists, so
                                ' repeating this request skips the setup and keeps the existing
                                ' columns and key.
                                With _dtMessages
                                    .Clear()
                                    Try
                                        .Columns.Add("MsgId", Type.GetType("System.String"))
                                        .Columns.Add("Text", Type.GetType("System.String"))

                                        Dim dc(0) As DataColumn
                                        dc(0) = _dtMessages.Columns("MsgId")
                                        .PrimaryKey = dc
                                        .CaseSensitive = True
                                    Catch ex As Exception
                                    End Try

                                    ' The blank row is added outside the Try, so after Clear the
                                    ' table holds exactly one blank row on every run.
                                    Dim dr As DataRow = .NewRow

                                    dr("MsgId") = ""
                                    dr("Text") = ""
                                    .Rows.Add(dr)

                                End With
                                ' Reset so the first kept message lands at index 0 of
                                ' _browseMessages.
                                _RecordPointer = -1
                                ReDim _browseMessages(0)

                            Case "02"

                                If intRecs > 0 Then
                                    Dim _int = 0
                                    Dim intPointer = 1
                                    Dim intTo As Integer = intRecs
                                    For _int = 1 To intTo
                                        Dim Message As New D_MSG_LIBRARY("Initialize")
                                        ' Parsed from an intLen-wide slice using the proxy's
                                        ' ServerDataType.
                                        Message = Message.FromString(Mid(strInfo, intPointer, intLen), _MySocketProxy.ServerDataType)

                                        With _dtMessages
                                            ' A record with a blank MsgId adds neither a row nor
                                            ' an array entry. intPointer still advances, so
                                            ' _RecordPointer counts only kept messages: 5 records
                                            ' with 1 blank leave indexes 0 to 3.
                                            If Message.MsgId.Trim <> "" Then

                                                'Add to the browse
                                                Dim dr As DataRow = .NewRow

                                                dr("MsgId") = Message.MsgId

                                                ' The ten message lines are joined with CR LF into
                                                ' one text value per message.
                                                dr("Text") = Message.MsgTxt(0) + vbCrLf + Message.MsgTxt(1) + vbCrLf + _
                                                             Message.MsgTxt(2) + vbCrLf + Message.MsgTxt(3) + vbCrLf + _
                                                             Message.MsgTxt(4) + vbCrLf + Message.MsgTxt(5) + vbCrLf + _
                                                             Message.MsgTxt(6) + vbCrLf + Message.MsgTxt(7) + vbCrLf + _
                                                             Message.MsgTxt(8) + vbCrLf + Message.MsgTxt(9)
                                                .Rows.Add(dr)

                                                _RecordPointer += 1
                                                ' _browseMessages stays parallel to the data rows,
                                                ' offset by one for the blank first row.
                                                ReDim Preserve _browseMessages(_RecordPointer)

                                                'Add to the BrowseTypes
                                                _browseMessages(_RecordPointer) = Message.MsgId
                                            End If
                                        End With

                                        intPointer = intPointer + intLen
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
                    Case "04"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True

                                ' The default group is cleared so a previous user's primary group
                                ' cannot remain if no record is marked primary.
                                _holdDefaultGroup = ""
                                ' The routing table gets no blank row, unlike the other lists.
                                ' Group is the key, and the Try lets a repeated request skip
                                ' column setup that already exists.
                                Dim dt As DataTable = _dtRouting
                                dt.Clear()
                                Try
                                    dt.Columns.Add("District", Type.GetType("System.String"))
                                    dt.Columns.Add("User", Type.GetType("System.String"))
                                    dt.Columns.Add("Group", Type.GetType("System.String"))

                                    Dim dc(0) As DataColumn
                                    dc(0) = _dtRouting.Columns("Group")
                                    dt.PrimaryKey = dc

                                Catch ex As Exception

                                End Try

                                ' Only the local reference is dropped; _dtRouting keeps the table.
                                dt = Nothing

                                ' Reset here, although the routing "02" branch does not use
                                ' _RecordPointer.
                                _RecordPointer = -1

                            Case "02"

                                If intRecs > 0 Then
                                    Dim _int = 0
                                    Dim intPointer = 1
                                    Dim intTo As Integer = intRecs
                                    For _int = 1 To intTo
                                        Dim Group As New D_REQ_USER_GROUP("Initialize")
                                        ' One intLen-wide slice is decoded per group record.
                                        Group = Group.FromString(Mid(strInfo, intPointer, intLen), _MySocketProxy.ServerDataType)

                                        With _dtRouting
                                            Dim dr As DataRow = .NewRow
                                            dr("District") = Group.RqugDiUser
                                            dr("User") = Group.RqugUser
                                            dr("Group") = Group.RqugGroup
                                            ' Rows.Add is not inside a Try here, so two records
                                            ' with the same Group raise a constraint error because
                                            ' Group is the primary key.
                                            .Rows.Add(dr)

                                            ' If several records are marked primary, the last one
                                            ' read wins as the default group.
                                            If Group.RqugPrimary = "Y" Then
                                                _holdDefaultGroup = Group.RqugGroup
                                            End If
                                        End With

                                        intPointer = intPointer + intLen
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
                End Select
            Case "50"
                Select Case MH.strOption
                    'Vendor Information
                    Case "21"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' Cleared at the start. It becomes True only on a "04" or unknown
                                ' status, not when the data reply is simply missing.
                                _booNoVendor = False
                            Case "02"
                                _IsProcessing = True
                                If intRecs > 0 Then
                                    ' The whole reply is parsed as a single vendor record, without
                                    ' slicing by intLen. FromString is called on the existing
                                    ' _Vendor instance, and its result replaces the field.
                                    _Vendor = _Vendor.FromString(strInfo, _MySocketProxy.ServerDataType)
                                End If
                            Case "03"
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                ' The flag is set before the modal message box, so it is already
                                ' True while the server's text is shown.
                                _booNoVendor = True
                                MsgBox(strInfo, , _ScreenTitle)
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' An unknown status also counts as no vendor, and no message box
                                ' is shown.
                                _booNoVendor = True
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Detaches both server callbacks so the form stops receiving replies and timeouts for the
    ''' finished request. Removing a handler that is not attached does nothing in VB, and any other
    ''' exception is ignored.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs when _SCB raises NotifyServerTimeout. Both handlers are removed first, so a reply
    ''' arriving after the timeout no longer reaches ProcessDatabaseReturn. Each removal has its own
    ''' Try, so a failure on the first still lets the second run.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As System.Object)
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch ex As Exception
        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        ' Clearing the flag after detaching ends the exchange even though no "03" or "04" status
        ' arrived.
        _IsProcessing = False
        DisplayStatus("Server timed out")
        Try
            ' The progress display is closed last, and any exception from CloseProgress is ignored
            ' so the timeout handling always finishes.
            CloseProgress()
        Catch ex As Exception

        End Try
    End Sub
End Class
