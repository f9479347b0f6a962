' Handles the replies the server sends back for this form's database requests and turns them into
' form state: flags, arrays and DataTables that the rest of the form reads. ProcessDatabaseReturn
' is attached to the connection's NotifyProcessCommand event and dispatches on the reply header's
' command, option and status codes. For each request, status 01 resets that request's state, 02
' carries data and may arrive more than once, and 03, 04 or any other status ends the request.
' Ending branches and HandleTimeout detach both server event handlers and clear _IsProcessing.
' _RecordPointer is a single field reused by every list-building request and is reset at that
' request's status 01.
Partial Public Class frmChangeHeader
    Inherits System.Windows.Forms.Form

#Region "Forms Variables"

#End Region

#Region "Server Connection Procedures"
    ''' <summary>
    ''' Reads the header's size and record-count strings, then nests Select Case on command, option
    ''' and status. Record bodies in strInfo are fixed-width and laid end to end, so each record's
    ''' slice is found by its offset rather than by a separator. A combination with no matching Case
    ''' falls through with no change at all, leaving the handlers attached and _IsProcessing as it
    ''' was.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object,
                                      ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET,
                                      ByVal strInfo As String,
                                      ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)

        Dim lngReceiveSize As Integer
        Dim lngNoRecs As Integer

        ' CInt throws InvalidCastException when the header field is empty or not numeric. This
        ' happens before any dispatch, so every reply must carry numeric size and count fields.
        lngReceiveSize = CInt(MH.strRec_Size)
        ' Number of fixed-width records packed into strInfo; a count of zero or less skips each
        ' parsing loop below.
        lngNoRecs = CInt(MH.strNum_Recs)

        Select Case MH.strCmd
            Case "04"
                Select Case MH.strOption
                    Case "06"
                        Select Case MH.strStatus
                            Case "01"
                                ' Status 01 arrives before any data, so the flag is reset here and
                                ' a request that never sends a 02 reply leaves it False.
                                _IsProcessing = True

                                _booPOAutoNumbered = False

                            Case "02" 'Normal Return
                                _IsProcessing = True

                                ' Mid is 1-based, so this compares characters 8 through 11 of the
                                ' reply. A reply shorter than 11 characters yields a shorter
                                ' string and so counts as not auto-numbered.
                                If Mid(strInfo, 8, 4) = "AUTO" Then
                                    _booPOAutoNumbered = True
                                Else
                                    _booPOAutoNumbered = False
                                End If

                            ' Statuses 03, 04 and anything else all end the request. The status
                            ' line is cleared, or set to a message for unknown statuses. Both
                            ' server event handlers are then detached and _IsProcessing goes
                            ' False.
                            Case "03" 'Completed, remove event handles
                                DisplayStatus("")

                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case "04" 'Error, remove event handles
                                DisplayStatus("")

                                remDatabaseEventHandles()

                                _IsProcessing = False

                            Case Else 'Unknown
                                ' Any status other than 01 to 04 is treated as the end of the
                                ' request, and the user gets a visible message.
                                DisplayStatus("Unknown error ocurred..")

                                remDatabaseEventHandles()

                                _IsProcessing = False
                        End Select

                End Select
            Case "05"
                Select Case MH.strOption
                    Case "02"
                        With MH
                            Select Case .strStatus
                                Case "01"
                                    _IsProcessing = True

                                    ' ReDim to one element discards the results of any earlier
                                    ' quick-view request. With _RecordPointer at -1, the first
                                    ' record lands in slot 0, so after n records the array holds
                                    ' exactly n elements.
                                    ReDim _POQuickViewText(0)

                                    _RecordPointer = -1

                                Case "02" 'Normal Return
                                    ' Set on every 02 reply, even one whose record count is zero,
                                    ' because it comes before the count check.
                                    _booPOQuickViewHasData = True

                                    If lngNoRecs > 0 Then
                                        Dim i As Integer
                                        Dim start As Integer

                                        start = 1

                                        ' Each record is 120 characters. For example, with two
                                        ' records the first spans 1 to 120, with Type at 1 to 2,
                                        ' SubType at 3 to 4, LineNumber at 5 to 8 and Text at 21
                                        ' to 120. The second starts at 121, giving Type at 121 to
                                        ' 122 and Text at 141 to 240. Characters 9 to 20 of each
                                        ' record are never read.
                                        For i = 1 To lngNoRecs Step 1
                                            _RecordPointer += 1
                                            ' ReDim Preserve grows the array by one slot and keeps
                                            ' earlier entries. The pointer is not reset in this
                                            ' branch, so records from several 02 replies append in
                                            ' arrival order.
                                            ReDim Preserve _POQuickViewText(_RecordPointer)
                                            _POQuickViewText(_RecordPointer).Type = Mid(strInfo, start, 2)
                                            _POQuickViewText(_RecordPointer).SubType = Mid(strInfo, start + 2, 2)
                                            _POQuickViewText(_RecordPointer).LineNumber = Mid(strInfo, start + 4, 4)
                                            _POQuickViewText(_RecordPointer).Text = Mid(strInfo, start + 20, 100)

                                            start += 120
                                        Next
                                    End If
                                Case "03" 'Completed, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case "04" 'Error, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case Else 'Unknown
                                    DisplayStatus("Unknown error ocurred..")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                            End Select
                        End With

                    Case "18"
                        With MH
                            Select Case .strStatus
                                Case "01"
                                    _IsProcessing = True

                                    _booRQAutoNumbered = False

                                Case "02" 'Normal Return
                                    _IsProcessing = True

                                    ' Same check as the PO reply, but on characters 9 through 12
                                    ' of strInfo.
                                    If Mid(strInfo, 9, 4) = "AUTO" Then
                                        _booRQAutoNumbered = True
                                    Else
                                        _booRQAutoNumbered = False
                                    End If

                                Case "03" 'Completed, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case "04" 'Error, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case Else 'Unknown
                                    DisplayStatus("Unknown error ocurred..")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                            End Select
                        End With

                End Select

            Case "06"
                Select Case MH.strOption
                    Case "01"
                        With MH
                            Select Case .strStatus
                                Case "01"
                                    _IsProcessing = True

                                    ' All three flags start False here, and the 02 branch can only
                                    ' turn them True. Once set, a flag stays True through any
                                    ' later 02 replies until the next 01.
                                    _booPONotesExist = False
                                    _booRQNotesExist = False
                                    _booPMNotesExist = False
                                Case "02" 'Normal Return
                                    ' Characters 1, 2 and 3 of the reply are independent flags.
                                    ' Anything other than an uppercase Y leaves the flag
                                    ' unchanged, and so does a character missing from a short
                                    ' reply.
                                    If Mid(strInfo, 1, 1) = "Y" Then
                                        _booPONotesExist = True
                                    End If

                                    If Mid(strInfo, 2, 1) = "Y" Then
                                        _booRQNotesExist = True
                                    End If

                                    If Mid(strInfo, 3, 1) = "Y" Then
                                        _booPMNotesExist = True
                                    End If
                                Case "03" 'Completed, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case "04" 'Error, tell user receive no data 
                                    DisplayStatus("")

                                    ' Unlike most error branches, this one shows the server's
                                    ' strInfo text in a modal message box before detaching the
                                    ' handlers.
                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change PO Header Data")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case Else 'Unknown
                                    DisplayStatus("Unknown error ocurred..")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                            End Select
                        End With
                End Select

            Case "12"
                Select Case MH.strOption
                    Case "02"
                        With MH
                            Select Case .strStatus
                                Case "01"
                                    _IsProcessing = True

                                    ' Default kept when the request ends without a 02 reply that
                                    ' carries records.
                                    _EditPOType = "N"
                                    'First

                                Case "02" 'Normal Return
                                    _IsProcessing = True

                                    If lngNoRecs > 0 Then
                                        ' Only the first character of the reply is kept. If
                                        ' several 02 replies carry records, the last one wins.
                                        _EditPOType = Mid(strInfo, 1, 1)
                                    End If
                                Case "03" 'Completed, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case "04" 'Error, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case Else 'Unknown
                                    DisplayStatus("Unknown error ocurred..")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                            End Select
                        End With
                End Select

            ' Each option under this command rebuilds one lookup from scratch at status 01 and
            ' appends decoded records at each 02.
            Case "13"
                Select Case MH.strOption
                    Case "01"
                        With MH
                            Select Case .strStatus
                                Case "01"
                                    _IsProcessing = True

                                    'First
                                    With _dtShippingAddress
                                        ' Clear removes rows only, not columns or the key. This
                                        ' branch therefore expects a table with no columns yet,
                                        ' since Columns.Add rejects a name the table already has.
                                        .Clear()
                                        .Columns.Add("RefDist", Type.GetType("System.String"))
                                        .Columns.Add("RefNo", Type.GetType("System.String"))
                                        .Columns.Add("District", Type.GetType("System.String"))
                                        .Columns.Add("ShipText1", Type.GetType("System.String"))
                                        .Columns.Add("ShipText2", Type.GetType("System.String"))
                                        .Columns.Add("ShipText3", Type.GetType("System.String"))
                                        .Columns.Add("ShipText4", Type.GetType("System.String"))
                                        .Columns.Add("ShipText5", Type.GetType("System.String"))
                                        .Columns.Add("ShipText6", Type.GetType("System.String"))
                                        .Columns.Add("ShipText", Type.GetType("System.String"))
                                        .Columns.Add("Display", Type.GetType("System.String"))

                                        ' RefNo is the primary key, so Rows.Add throws
                                        ' ConstraintException for a second row with the same
                                        ' RefNo. That includes a returned record whose RefNo
                                        ' equals the blank row's empty string.
                                        .PrimaryKey = New DataColumn() {_dtShippingAddress.Columns("RefNo")}

                                        Dim tempRow As DataRow

                                        'Add the inactive record
                                        tempRow = .NewRow
                                        ' The blank row has no counterpart in _browseShipLocation,
                                        ' so table row k+1 matches array index k for the server's
                                        ' rows.
                                        tempRow("RefDist") = ""
                                        tempRow("RefNo") = ""
                                        tempRow("District") = ""
                                        tempRow("ShipText1") = ""
                                        tempRow("ShipText2") = ""
                                        tempRow("ShipText3") = ""
                                        tempRow("ShipText4") = ""
                                        tempRow("ShipText5") = ""
                                        tempRow("ShipText6") = ""
                                        tempRow("ShipText") = ""
                                        tempRow("Display") = ""
                                        .Rows.Add(tempRow)
                                    End With

                                    _RecordPointer = -1
                                    ' Same reset pattern as the quick-view array: after n records,
                                    ' _browseShipLocation holds n RefNo values in arrival order.
                                    ReDim _browseShipLocation(0)
                                ' Unlike most other 02 branches, this one does not set
                                ' _IsProcessing again; it relies on the 01 reply having set it.
                                Case "02" 'Normal Return
                                    If lngNoRecs > 0 Then
                                        Dim intLoop As Integer
                                        Dim intStart As Integer

                                        intStart = 0
                                        ' Slices start at character 1 because Mid is 1-based.
                                        intStart = 1

                                        For intLoop = 1 To lngNoRecs Step 1
                                            Dim dtoReturn As New TELTANORSystem.Databases.GLDSYS.D_SHIP_ADDRESS("Initialize")
                                            Dim tempRow As DataRow

                                            ' Each record is lngReceiveSize characters long. For
                                            ' example, with a size of 300 and three records, the
                                            ' slices start at 1, 301 and 601. FromString decodes
                                            ' the slice using the proxy's ServerDataType, and its
                                            ' result replaces the freshly constructed object.
                                            dtoReturn = dtoReturn.FromString(Mid(strInfo, intStart, lngReceiveSize), _MySocketProxy.ServerDataType)

                                            With _dtShippingAddress
                                                tempRow = .NewRow
                                                tempRow("RefDist") = dtoReturn.DsdRefDist
                                                tempRow("RefNo") = dtoReturn.DsdNo
                                                tempRow("District") = dtoReturn.DsdDiNo
                                                tempRow("ShipText1") = dtoReturn.DsdShipText(0)
                                                tempRow("ShipText2") = dtoReturn.DsdShipText(1)
                                                tempRow("ShipText3") = dtoReturn.DsdShipText(2)
                                                tempRow("ShipText4") = dtoReturn.DsdShipText(3)
                                                tempRow("ShipText5") = dtoReturn.DsdShipText(4)
                                                tempRow("ShipText6") = dtoReturn.DsdShipText(5)
                                                ' ShipText joins all six lines with CrLf, so empty
                                                ' lines still add line breaks. Display is one line:
                                                ' a first line of "MAIN DOCK" with number "0012"
                                                ' gives "MAIN DOCK (0012)".
                                                tempRow("ShipText") = dtoReturn.DsdShipText(0) & vbCrLf & dtoReturn.DsdShipText(1) & vbCrLf & dtoReturn.DsdShipText(2) & vbCrLf & dtoReturn.DsdShipText(3) & vbCrLf & dtoReturn.DsdShipText(4) & vbCrLf & dtoReturn.DsdShipText(5)
                                                tempRow("Display") = dtoReturn.DsdShipText(0) & " (" & dtoReturn.DsdNo & ")"
                                                .Rows.Add(tempRow)

                                                _RecordPointer += 1
                                                ReDim Preserve _browseShipLocation(_RecordPointer)
                                                ' The array receives the same RefNo as the table row
                                                ' just added, so the two stay in the same order.
                                                _browseShipLocation(_RecordPointer) = dtoReturn.DsdNo
                                            End With

                                            ' Advancing by the header's record size means every
                                            ' record in this reply must have exactly that width,
                                            ' or later slices shift.
                                            intStart += lngReceiveSize
                                        Next
                                    End If
                                Case "03" 'Completed, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case "04" 'Error, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case Else 'Unknown
                                    DisplayStatus("Unknown error ocurred..")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                            End Select
                        End With
                    Case "02"
                        With MH
                            Select Case .strStatus
                                Case "01"
                                    _IsProcessing = True

                                    'First

                                    With _dtCommodity
                                        ' Same rebuild as the shipping table: columns are added
                                        ' after clearing rows, then a blank keyed row is inserted
                                        ' first.
                                        .Clear()
                                        .Columns.Add("District", Type.GetType("System.String"))
                                        .Columns.Add("Code", Type.GetType("System.String"))
                                        .Columns.Add("Name", Type.GetType("System.String"))
                                        .Columns.Add("NameAbbr", Type.GetType("System.String"))
                                        .Columns.Add("AuditDate", Type.GetType("System.String"))
                                        .Columns.Add("AuditID", Type.GetType("System.String"))
                                        .Columns.Add("AuditTime", Type.GetType("System.String"))

                                        ' Code is the key and CaseSensitive is set, so "ab" and
                                        ' "AB" are separate rows. An exact repeat throws
                                        ' ConstraintException on Rows.Add, and so does an empty
                                        ' code matching the blank row.
                                        .PrimaryKey = New DataColumn() {_dtCommodity.Columns("Code")}
                                        _dtCommodity.CaseSensitive = True

                                        Dim tempRow As DataRow

                                        'Add the inactive record
                                        tempRow = .NewRow
                                        tempRow("District") = ""
                                        tempRow("Code") = ""
                                        tempRow("Name") = ""
                                        tempRow("NameAbbr") = ""
                                        tempRow("AuditDate") = ""
                                        tempRow("AuditID") = ""
                                        tempRow("AuditTime") = ""
                                        .Rows.Add(tempRow)
                                    End With

                                    ' Only the pointer is reset here; commodity records go to
                                    ' _dtCommodity alone, with no parallel array.
                                    _RecordPointer = -1
                                Case "02" 'Normal Return
                                    If lngNoRecs > 0 Then
                                        Dim intLoop As Integer
                                        Dim intStart As Integer

                                        intStart = 0
                                        intStart = 1

                                        For intLoop = 1 To lngNoRecs Step 1
                                            Dim dtoReturn As New TELTANORSystem.Databases.GLDSYS.M_COMMODITY("Initialize")
                                            Dim tempRow As DataRow

                                            ' Same fixed-width slicing as the shipping loop,
                                            ' decoded as a commodity record.
                                            dtoReturn = dtoReturn.FromString(Mid(strInfo, intStart, lngReceiveSize), _MySocketProxy.ServerDataType)

                                            With _dtCommodity
                                                tempRow = .NewRow
                                                tempRow("District") = dtoReturn.CmtDist
                                                tempRow("Code") = dtoReturn.CmtCode
                                                tempRow("Name") = dtoReturn.CmtName
                                                tempRow("NameAbbr") = dtoReturn.CmtNameAbbr
                                                tempRow("AuditDate") = dtoReturn.CmtAuditDate
                                                tempRow("AuditID") = dtoReturn.CmtAuditId
                                                tempRow("AuditTime") = dtoReturn.CmtAuditTime
                                                .Rows.Add(tempRow)
                                            End With

                                            intStart += lngReceiveSize
                                        Next
                                    End If
                                Case "03" 'Completed, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case "04" 'Error, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case Else 'Unknown
                                    DisplayStatus("Unknown error ocurred..")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                            End Select
                        End With
                    Case "03"
                        With MH
                            Select Case .strStatus
                                Case "01"
                                    _IsProcessing = True

                                    'First
                                    With _dtMessages
                                        ' Clear leaves the columns in place. On a repeat request
                                        ' Columns.Add throws, and the empty Catch skips the rest
                                        ' of the block, keeping the existing columns, key and case
                                        ' setting.
                                        .Clear()
                                        Try
                                            .Columns.Add("MsgId", Type.GetType("System.String"))
                                            .Columns.Add("Text", Type.GetType("System.String"))

                                            .PrimaryKey = New DataColumn() {_dtMessages.Columns("MsgId")}
                                            _dtMessages.CaseSensitive = True
                                        Catch ex As Exception

                                        End Try

                                        Dim tempRow As DataRow

                                        'Add the inactive record
                                        tempRow = .NewRow
                                        tempRow("MsgId") = ""
                                        tempRow("Text") = ""
                                        .Rows.Add(tempRow)
                                    End With

                                    _RecordPointer = -1
                                    ' Reset so that _browseMessages lines up with the server's
                                    ' rows in _dtMessages, which follow the blank row.
                                    ReDim _browseMessages(0)
                                Case "02" 'Normal Return
                                    If lngNoRecs > 0 Then
                                        Dim intLoop As Integer
                                        Dim intStart As Integer

                                        intStart = 0
                                        intStart = 1

                                        For intLoop = 1 To lngNoRecs Step 1
                                            Dim dtoReturn As New TELTANORSystem.Databases.GLDSYS.D_MSG_LIBRARY("Initialize")
                                            Dim tempRow As DataRow

                                            dtoReturn = dtoReturn.FromString(Mid(strInfo, intStart, lngReceiveSize), _MySocketProxy.ServerDataType)

                                            With _dtMessages
                                                ' A MsgId that trims to empty is dropped from both
                                                ' the table and _browseMessages. This keeps them
                                                ' aligned, and an exactly empty id would otherwise
                                                ' repeat the blank row's key.
                                                If dtoReturn.MsgId.Trim = "" Then


                                                Else
                                                    tempRow = .NewRow
                                                    tempRow("MsgId") = dtoReturn.MsgId
                                                    ' The ten text lines are joined with CrLf into one
                                                    ' Text value, so trailing empty lines still add line
                                                    ' breaks.
                                                    tempRow("Text") = dtoReturn.MsgTxt(0) & vbCrLf & dtoReturn.MsgTxt(1) & vbCrLf & dtoReturn.MsgTxt(2) & vbCrLf & dtoReturn.MsgTxt(3) & vbCrLf & dtoReturn.MsgTxt(4) & vbCrLf & dtoReturn.MsgTxt(5) & vbCrLf & dtoReturn.MsgTxt(6) & vbCrLf & dtoReturn.MsgTxt(7) & vbCrLf & dtoReturn.MsgTxt(8) & vbCrLf & dtoReturn.MsgTxt(9)
                                                    .Rows.Add(tempRow)

                                                    _RecordPointer += 1
                                                    ReDim Preserve _browseMessages(_RecordPointer)
                                                    _browseMessages(_RecordPointer) = dtoReturn.MsgId
                                                End If
                                            End With

                                            intStart += lngReceiveSize
                                        Next
                                    End If
                                Case "03" 'Completed, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case "04" 'Error, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case Else 'Unknown
                                    DisplayStatus("Unknown error ocurred..")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                            End Select
                        End With
                    Case "04"
                        With MH
                            Select Case .strStatus
                                Case "01"
                                    _IsProcessing = True


                                    ' Cleared at 01 so that a reply set with no primary row leaves
                                    ' no default from an earlier request.
                                    _holdDefaultGroup = ""

                                    'First
                                    With _dtRouting
                                        ' Unlike the other tables, routing gets no blank row, so
                                        ' its rows are only what the server returns.
                                        .Clear()
                                        Try
                                            .Columns.Add("District", Type.GetType("System.String"))
                                            .Columns.Add("User", Type.GetType("System.String"))
                                            .Columns.Add("Group", Type.GetType("System.String"))

                                            ' Group is the key, so two returned rows with the same
                                            ' group throw ConstraintException on Rows.Add.
                                            .PrimaryKey = New DataColumn() {_dtRouting.Columns("Group")}
                                        Catch ex As Exception

                                        End Try
                                    End With

                                    _RecordPointer = -1
                                Case "02" 'Normal Return
                                    If lngNoRecs > 0 Then
                                        Dim intLoop As Integer
                                        Dim intStart As Integer

                                        intStart = 0
                                        intStart = 1

                                        ' Same fixed-width slicing as the other table loops,
                                        ' decoded as a user-group record.
                                        For intLoop = 1 To lngNoRecs Step 1
                                            Dim dtoReturn As New TELTANORSystem.Databases.GLDSYS.D_REQ_USER_GROUP("Initialize")
                                            Dim tempRow As DataRow

                                            dtoReturn = dtoReturn.FromString(Mid(strInfo, intStart, lngReceiveSize), _MySocketProxy.ServerDataType)

                                            With _dtRouting
                                                tempRow = .NewRow
                                                tempRow("District") = dtoReturn.RqugDiUser
                                                tempRow("User") = dtoReturn.RqugUser
                                                tempRow("Group") = dtoReturn.RqugGroup
                                                .Rows.Add(tempRow)

                                                ' If more than one row is flagged Y, the last one
                                                ' read becomes the default group.
                                                If dtoReturn.RqugPrimary = "Y" Then
                                                    _holdDefaultGroup = dtoReturn.RqugGroup
                                                End If
                                            End With

                                            intStart += lngReceiveSize
                                        Next
                                    End If
                                Case "03" 'Completed, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case "04" 'Error, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False

                                Case Else 'Unknown
                                    DisplayStatus("Unknown error ocurred..")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                            End Select
                        End With
                End Select

            Case "50"
                Select Case MH.strOption
                    Case "21"
                        With MH
                            Select Case .strStatus
                                Case "01"
                                    ' _booNoVendor starts False and is set True only by the error
                                    ' or unknown-status branches.
                                    _IsProcessing = True

                                    'First
                                    _booNoVendor = False

                                Case "02" 'Normal Return
                                    _IsProcessing = True

                                    If lngNoRecs > 0 Then
                                        ' The whole reply is decoded as one vendor record whatever
                                        ' the count. With zero records, _Vendor keeps whatever it
                                        ' held before.
                                        _Vendor = _Vendor.FromString(strInfo, _MySocketProxy.ServerDataType)
                                    End If
                                Case "03" 'Completed, remove event handles
                                    DisplayStatus("")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                                ' Status 04 and unknown statuses both mark _booNoVendor True; only
                                ' 04 also shows strInfo in a message box.
                                Case "04"
                                    DisplayStatus("")

                                    _booNoVendor = True

                                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change PO Header Data")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                                Case Else
                                    _booNoVendor = True

                                    DisplayStatus("Unknown error ocurred..")

                                    remDatabaseEventHandles()

                                    _IsProcessing = False
                            End Select
                        End With
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Detaches this form from both server notifications so that later replies or a late timeout no
    ''' longer reach it. Any exception from RemoveHandler is swallowed, so the calling branch still
    ''' goes on to clear _IsProcessing.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        Try

            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        Catch excpError As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs when the connection raises its timeout notification instead of a terminal status. Each
    ''' RemoveHandler has its own Try, so a failure detaching the first handler does not stop the
    ''' second from being detached.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        Catch excpError As Exception

        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch excpError As Exception

        End Try

        ' Cleared before the status message so the request counts as finished even if closing the
        ' progress display then fails.
        _IsProcessing = False

        DisplayStatus("Server timed out")

        Try
            ' Closing the progress display is attempted last, and any failure is ignored because
            ' the timeout has already been recorded.
            TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        Catch excpError As Exception

        End Try
    End Sub
#End Region

End Class
