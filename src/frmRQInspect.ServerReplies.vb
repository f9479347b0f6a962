' Decodes database replies from the server and stores their contents in this form's fields and
' lookup tables: auto-numbering flags, quick-view document lines, notes-exist flags, an edit type,
' shipping addresses, commodities, library messages, routing groups, warehouses and a vendor
' record. ProcessDatabaseReturn first picks a branch by the header's command and option, then by
' its status. Status 01 opens a reply sequence and resets the target. Status 02 carries
' fixed-width records that are parsed and appended, and status 03, 04 or any other code ends the
' sequence. _IsProcessing is True while a sequence is open and is set False only by the ending
' statuses. _RecordPointer is shared by every list branch, so each sequence relies on its 01 reply
' arriving before its 02 replies.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports System.Data
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports TELTANORSystem.Databases

Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called with one reply at a time: MH carries the command, option, status, record size and
    ''' record count, and strInfo carries the payload. Replies whose command and option match no
    ''' branch fall through every Select Case and change nothing, not even _IsProcessing. A 02 reply
    ''' may arrive several times in one sequence, and the list branches append on each one, so a
    ''' batch split over several replies ends up in one table or array.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        ' Record size and record count from the header drive the fixed-width slicing below: record
        ' n (counting from 1) starts at character 1 + (n - 1) * intRecSize of strInfo. The
        ' quick-view document branch steps by a fixed 120 instead.
        Dim intRecSize As Integer = MH.strRec_Size
        Dim intNumRecs As Integer = MH.strNum_Recs

        ' Command, then option, then status select the handler; only the combinations listed below
        ' are recognised.
        Select Case MH.strCmd
            Case "04" 'To retrieve PO numbers
                Select Case MH.strOption
                    Case "06"
                        ' Every status block in this method has the same shape: 01 starts the
                        ' sequence, 02 holds data, and 03, 04 and unknown codes close it. A 02
                        ' reply never clears _IsProcessing, so a sequence that no later status
                        ' closes leaves it True.
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' Reset at the start of each sequence, so a reply without the AUTO
                                ' marker leaves the flag False rather than keeping a value from an
                                ' earlier request.
                                _booPOAutoNumbered = False
                            Case "02"
                                _IsProcessing = True
                                ' Mid is 1-based, so characters 8 to 11 of the payload are
                                ' compared with AUTO; for a payload such as 1234567AUTO the flag
                                ' becomes True. If strInfo is shorter than 8 characters, Mid
                                ' returns an empty string and the flag is set False.
                                If Mid(strInfo, 8, 4) = "AUTO" Then
                                    _booPOAutoNumbered = True
                                Else
                                    _booPOAutoNumbered = False
                                End If

                            ' Closing statuses blank the status line, call remDatabaseEventHandles
                            ' and drop _IsProcessing to False. 03 and 04 leave the status text
                            ' empty, while any other code shows the generic error text. Nothing
                            ' stored by earlier 02 replies is discarded here.
                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select

            Case "05" 'To retrieve PO Documents
                Select Case MH.strOption
                    Case "02"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' The array is ReDimmed to one element rather than left empty, and
                                ' _RecordPointer = -1 makes the first record land in index 0,
                                ' overwriting that empty element. If no records follow, the array
                                ' keeps a single empty entry.
                                ReDim _POQuickViewText(0)
                                _RecordPointer = -1
                            Case "02"
                                ' The has-data flag is raised on any 02 reply, even one whose
                                ' record count is zero.
                                _booPOQuickViewHasData = True
                                If intNumRecs > 0 Then
                                    Dim intRecCounter As Integer = 0
                                    Dim intTxtStart As Integer = 1
                                    ' more than one record
                                    For intRecCounter = 0 To intNumRecs - 1
                                        ' Each record grows the array by one with ReDim Preserve,
                                        ' keeping earlier entries. With three records the pointer
                                        ' moves 0, 1, 2 and the array ends with three elements,
                                        ' UBound 2.
                                        _RecordPointer += 1
                                        ReDim Preserve _POQuickViewText(_RecordPointer)
                                        With _POQuickViewText(_RecordPointer)
                                            ' Records here are 120 characters long regardless of
                                            ' intRecSize: type in characters 1-2, subtype in 3-4,
                                            ' line number in 5-8 and text in 21-120 of each
                                            ' record; characters 9-20 are not read.
                                            .Type = Mid(strInfo, intTxtStart, 2)
                                            .SubType = Mid(strInfo, intTxtStart + 2, 2)
                                            .LineNumber = Mid(strInfo, intTxtStart + 4, 4)
                                            ' Worked offsets: the second record starts at 121, so
                                            ' its type is at 121-122 and its text at 141-240. A
                                            ' payload shorter than intNumRecs * 120 yields
                                            ' shortened or empty fields, because Mid truncates at
                                            ' the end of the string.
                                            .Text = Mid(strInfo, intTxtStart + 20, 100)
                                            'Note: MUST change if completed record length changes
                                            intTxtStart = intTxtStart + 120
                                        End With
                                    Next
                                End If

                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select

                    ' Option 18 reads a single auto-numbering flag rather than document lines, in
                    ' the same shape as the PO number reply above.
                    Case "18"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                _booRQAutoNumbered = False
                            Case "02"
                                _IsProcessing = True
                                ' Same AUTO test as the PO number reply, but at characters 9 to
                                ' 12, one position later.
                                If Mid(strInfo, 9, 4) = "AUTO" Then
                                    _booRQAutoNumbered = True
                                Else
                                    _booRQAutoNumbered = False
                                End If

                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select

            Case "06" 'To retrieve notes exist status
                Select Case MH.strOption
                    Case "01"
                        Select Case MH.strStatus
                            Case "01"
                                ' All three flags start False at the beginning of the sequence.
                                ' The 02 reply can only raise them, so a flag that an earlier 02
                                ' set stays True even if a later reply does not carry Y for it.
                                _IsProcessing = True
                                _booPONotesExist = False
                                _booRQNotesExist = False
                                _booPMNotesExist = False
                            Case "02"
                                ' The payload holds one character per flag: position 1 for PO
                                ' notes, 2 for RQ notes, 3 for PM notes. Only Y raises a flag; for
                                ' example, YNY sets the PO and PM flags only.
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
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                ' Unlike the other branches, status 04 here shows the server's
                                ' payload text in a message box before closing the sequence.
                                MsgBox(strInfo, , "Requisition Entry")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select

            Case "12"
                Select Case MH.strOption
                    Case "02"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' N is the edit type that remains when the sequence carries no
                                ' record.
                                _EditPOType = "N"
                            Case "02"
                                _IsProcessing = True
                                If intNumRecs > 0 Then
                                    ' Only the first payload character is taken. When the record
                                    ' count is zero, the N set by status 01 stays.
                                    _EditPOType = Mid(strInfo, 1, 1)
                                End If

                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select

            ' Command 13 fills lookup tables: option 01 shipping addresses, 02 commodities, 03
            ' library messages, 04 routing groups and 07 warehouses.
            Case "13"
                Select Case MH.strOption
                    Case "01"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' The table is cleared and its columns are added on each 01 reply,
                                ' and every column is String. Display holds a short label and
                                ' ShipText the six address lines joined, both built in the 02
                                ' branch.
                                With _dtShippingAddress
                                    .Clear()
                                    .Columns.Add("RefDist", System.Type.GetType("System.String"))
                                    .Columns.Add("RefNo", System.Type.GetType("System.String"))
                                    .Columns.Add("District", System.Type.GetType("System.String"))
                                    .Columns.Add("ShipText1", System.Type.GetType("System.String"))
                                    .Columns.Add("ShipText2", System.Type.GetType("System.String"))
                                    .Columns.Add("ShipText3", System.Type.GetType("System.String"))
                                    .Columns.Add("ShipText4", System.Type.GetType("System.String"))
                                    .Columns.Add("ShipText5", System.Type.GetType("System.String"))
                                    .Columns.Add("ShipText6", System.Type.GetType("System.String"))
                                    .Columns.Add("ShipText", System.Type.GetType("System.String"))
                                    .Columns.Add("Display", System.Type.GetType("System.String"))
                                    ' RefNo is the primary key. A record whose RefNo repeats an
                                    ' earlier one, or equals the blank row's empty key, makes
                                    ' Rows.Add throw ConstraintException, and this branch has no
                                    ' Try around it.
                                    .PrimaryKey = New DataColumn() {_dtShippingAddress.Columns("RefNo")}
                                    ' A blank row with every field empty is inserted first, so the
                                    ' table starts with an empty entry ahead of the server
                                    ' records.
                                    Dim dr As DataRow = .NewRow()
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
                                    .Rows.Add(dr)
                                End With
                                _RecordPointer = -1
                                ' _browseShipLocation gets one empty slot and the pointer -1, so
                                ' the first record's DsdNo overwrites index 0. Index i then
                                ' matches table row i + 1, because row 0 is the blank row.
                                ReDim _browseShipLocation(0)
                            Case "02"
                                If intNumRecs > 0 Then
                                    Dim intRecCounter As Integer = 0
                                    ' intRecStart walks strInfo in steps of intRecSize. For
                                    ' example, with intRecSize 200 and three records, the slices
                                    ' start at 1, 201 and 401.
                                    Dim intRecStart As Integer = 1
                                    For intRecCounter = 1 To intNumRecs
                                        Dim shipAddress As New GLDSYS.D_SHIP_ADDRESS("Initialize")
                                        ' The object FromString returns replaces the initialised
                                        ' instance, and that returned object supplies every column
                                        ' below. The slice is decoded using the proxy's
                                        ' ServerDataType.
                                        shipAddress = shipAddress.FromString(Mid(strInfo, intRecStart, intRecSize), _MySocketProxy.ServerDataType)
                                        With _dtShippingAddress
                                            Dim dr As DataRow = .NewRow()
                                            dr("RefDist") = shipAddress.DsdRefDist
                                            dr("RefNo") = shipAddress.DsdNo
                                            dr("District") = shipAddress.DsdDiNo
                                            dr("ShipText1") = shipAddress.DsdShipText(0)
                                            dr("ShipText2") = shipAddress.DsdShipText(1)
                                            dr("ShipText3") = shipAddress.DsdShipText(2)
                                            dr("ShipText4") = shipAddress.DsdShipText(3)
                                            dr("ShipText5") = shipAddress.DsdShipText(4)
                                            dr("ShipText6") = shipAddress.DsdShipText(5)
                                            ' ShipText joins all six address lines with CRLF,
                                            ' blank ones included, so it always has five line
                                            ' breaks even when the later lines are empty.
                                            dr("ShipText") = shipAddress.DsdShipText(0) & vbCrLf & shipAddress.DsdShipText(1) & vbCrLf & shipAddress.DsdShipText(2) & vbCrLf & shipAddress.DsdShipText(3) & vbCrLf & shipAddress.DsdShipText(4) & vbCrLf & shipAddress.DsdShipText(5)
                                            ' Display is the first address line followed by the
                                            ' number in brackets, for example MAIN DOCK (0012).
                                            dr("Display") = shipAddress.DsdShipText(0) & " (" & shipAddress.DsdNo & ")"
                                            .Rows.Add(dr)
                                            ' The pointer and array are updated only after
                                            ' Rows.Add returns, so a record whose Rows.Add throws
                                            ' never reaches _browseShipLocation.
                                            _RecordPointer += 1
                                            ReDim Preserve _browseShipLocation(_RecordPointer)
                                            _browseShipLocation(_RecordPointer) = shipAddress.DsdNo
                                        End With
                                        intRecStart = intRecStart + intRecSize
                                    Next
                                End If

                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select

                    Case "02"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                With _dtCommodity
                                    .Clear()
                                    .Columns.Add("District", System.Type.GetType("System.String"))
                                    .Columns.Add("Code", System.Type.GetType("System.String"))
                                    .Columns.Add("Name", System.Type.GetType("System.String"))
                                    .Columns.Add("NameAbbr", System.Type.GetType("System.String"))
                                    .Columns.Add("AuditDate", System.Type.GetType("System.String"))
                                    .Columns.Add("AuditID", System.Type.GetType("System.String"))
                                    .Columns.Add("AuditTime", System.Type.GetType("System.String"))
                                    ' Code is the key and CaseSensitive is True, so codes that
                                    ' differ only in letter case are distinct keys. An exactly
                                    ' repeated code makes Rows.Add throw ConstraintException.
                                    .PrimaryKey = New DataColumn() {_dtCommodity.Columns("Code")}
                                    .CaseSensitive = True
                                    Dim dr As DataRow = .NewRow()
                                    dr("District") = ""
                                    dr("Code") = ""
                                    dr("Name") = ""
                                    dr("NameAbbr") = ""
                                    dr("AuditDate") = ""
                                    dr("AuditID") = ""
                                    dr("AuditTime") = ""
                                    .Rows.Add(dr)
                                End With
                                ' The pointer is reset, but the commodity 02 branch adds rows only
                                ' to _dtCommodity and never advances it.
                                _RecordPointer = -1
                            Case "02"
                                If intNumRecs > 0 Then
                                    Dim intRecCounter As Integer = 0
                                    Dim intRecStart As Integer = 1
                                    For intRecCounter = 1 To intNumRecs
                                        Dim commodity As New GLDSYS.M_COMMODITY("Initialize")
                                        ' Each slice of intRecSize characters is decoded into one
                                        ' commodity, and the returned object replaces the
                                        ' initialised one.
                                        commodity = commodity.FromString(Mid(strInfo, intRecStart, intRecSize), _MySocketProxy.ServerDataType)
                                        With _dtCommodity
                                            Dim dr As DataRow = .NewRow()
                                            dr("District") = commodity.CmtDist
                                            dr("Code") = commodity.CmtCode
                                            dr("Name") = commodity.CmtName
                                            dr("NameAbbr") = commodity.CmtNameAbbr
                                            dr("AuditDate") = commodity.CmtAuditDate
                                            dr("AuditID") = commodity.CmtAuditId
                                            dr("AuditTime") = commodity.CmtAuditTime
                                            .Rows.Add(dr)
                                        End With
                                        intRecStart = intRecStart + intRecSize
                                    Next
                                End If

                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select

                    Case "03"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                With _dtMessages
                                    .Clear()
                                    ' Columns are added inside Try and any exception is ignored.
                                    ' Clear removes rows but keeps columns, so on a repeated
                                    ' request adding an existing column name throws, and the table
                                    ' keeps its earlier schema and key.
                                    Try
                                        .Columns.Add("MsgId", System.Type.GetType("System.String"))
                                        .Columns.Add("Text", System.Type.GetType("System.String"))
                                        .PrimaryKey = New DataColumn() {_dtMessages.Columns("MsgId")}
                                        .CaseSensitive = True
                                    Catch ex As Exception
                                    End Try
                                    ' The blank row's MsgId is empty, and the 02 branch skips
                                    ' records whose MsgId is blank, so server data cannot collide
                                    ' with this key.
                                    Dim dr As DataRow = .NewRow()
                                    dr("MsgId") = ""
                                    dr("Text") = ""
                                    .Rows.Add(dr)
                                End With
                                _RecordPointer = -1
                                ReDim _browseMessages(0)
                            Case "02"
                                If intNumRecs > 0 Then
                                    Dim intRecCounter As Integer = 0
                                    Dim intRecStart As Integer = 1
                                    For intRecCounter = 1 To intNumRecs
                                        Dim msgLibrary As New GLDSYS.D_MSG_LIBRARY("Initialize")
                                        msgLibrary = msgLibrary.FromString(Mid(strInfo, intRecStart, intRecSize), _MySocketProxy.ServerDataType)
                                        With _dtMessages
                                            ' Records whose MsgId is all blanks are skipped, but
                                            ' intRecStart still advances below, so the next record
                                            ' is read from the correct offset.
                                            If msgLibrary.MsgId.Trim() <> "" Then
                                                Dim dr As DataRow = .NewRow()
                                                dr("MsgId") = msgLibrary.MsgId
                                                Dim strText As String = ""
                                                Dim intLastLine As Integer = 0
                                                Dim intLine As Integer = 0
                                                For intLine = 0 To 9
                                                    If msgLibrary.MsgTxt(intLine).Trim() <> "" Then
                                                        intLastLine = intLine
                                                    End If
                                                Next
                                                For intTextLine As Integer = 0 To intLastLine
                                                    If intTextLine = intLastLine Then
                                                        strText &= msgLibrary.MsgTxt(intTextLine)
                                                    Else
                                                        strText &= msgLibrary.MsgTxt(intTextLine)
                                                        strText &= vbCrLf
                                                    End If
                                                Next
                                                dr("Text") = strText
                                                ' MsgId is the key, so a duplicate makes Rows.Add
                                                ' throw; the Catch reports it in a message box and
                                                ' the loop moves on. The pointer and _browseMessages
                                                ' advance only after a successful add, so the array
                                                ' stays aligned with the rows actually added after
                                                ' the blank row.
                                                Try
                                                    .Rows.Add(dr)
                                                    _RecordPointer += 1
                                                    ReDim Preserve _browseMessages(_RecordPointer)
                                                    _browseMessages(_RecordPointer) = msgLibrary.MsgId
                                                Catch ex As Exception
                                                    Err.Clear()
                                                    MsgBox("Error adding message from library.")
                                                End Try
                                            End If
                                        End With
                                        ' Advances past every record, whether it was added,
                                        ' skipped for a blank MsgId or rejected as a duplicate.
                                        intRecStart = intRecStart + intRecSize
                                    Next
                                End If

                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select

                    Case "04"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' The default group is cleared at the start. After the records are
                                ' processed, it holds the group of the last record marked primary,
                                ' or stays empty if none is marked.
                                _holdDefaultGroup = ""
                                With _dtRouting
                                    .Clear()
                                    Try
                                        .Columns.Add("District", System.Type.GetType("System.String"))
                                        .Columns.Add("User", System.Type.GetType("System.String"))
                                        .Columns.Add("Group", System.Type.GetType("System.String"))
                                        ' Group is the key and no blank row is added, so the
                                        ' routing table holds only server records. The Try ignores
                                        ' the exception raised when the columns already exist from
                                        ' an earlier request.
                                        .PrimaryKey = New DataColumn() {_dtRouting.Columns("Group")}
                                    Catch ex As Exception
                                    End Try
                                End With
                                _RecordPointer = -1
                            Case "02"
                                If intNumRecs > 0 Then
                                    Dim intRecCounter As Integer = 0
                                    Dim intRecStart As Integer = 1
                                    For intRecCounter = 1 To intNumRecs
                                        Dim userGroup As New GLDSYS.D_REQ_USER_GROUP("Initialize")
                                        userGroup = userGroup.FromString(Mid(strInfo, intRecStart, intRecSize), _MySocketProxy.ServerDataType)
                                        With _dtRouting
                                            Dim dr As DataRow = .NewRow()
                                            dr("District") = userGroup.RqugDiUser
                                            dr("User") = userGroup.RqugUser
                                            dr("Group") = userGroup.RqugGroup
                                            .Rows.Add(dr)
                                        End With
                                        ' Checked for every record, so when several are marked Y
                                        ' the last one wins; for example, group A marked Y
                                        ' followed by group B marked Y leaves B.
                                        If userGroup.RqugPrimary = "Y" Then
                                            _holdDefaultGroup = userGroup.RqugGroup
                                        End If
                                        intRecStart = intRecStart + intRecSize
                                    Next
                                End If

                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select

                    Case "07"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                With _dtWarehouse
                                    .Clear()
                                    Try
                                        .Columns.Add("District", System.Type.GetType("System.String"))
                                        .Columns.Add("Code", System.Type.GetType("System.String"))
                                        .Columns.Add("Name", System.Type.GetType("System.String"))
                                        .Columns.Add("NameAbbr", System.Type.GetType("System.String"))
                                        .Columns.Add("Display", System.Type.GetType("System.String"))
                                        .PrimaryKey = New DataColumn() {_dtWarehouse.Columns("Code")}
                                        .CaseSensitive = True
                                    Catch ex As Exception
                                    End Try
                                    Dim dr As DataRow = .NewRow()
                                    dr("District") = ""
                                    dr("Code") = ""
                                    dr("Name") = ""
                                    dr("NameAbbr") = ""
                                    ' The blank row's Display is a single space rather than empty,
                                    ' while its Code key is empty.
                                    dr("Display") = " "
                                    .Rows.Add(dr)
                                End With
                                _RecordPointer = -1
                            Case "02"
                                If intNumRecs > 0 Then
                                    Dim intRecCounter As Integer = 0
                                    Dim intRecStart As Integer = 1
                                    For intRecCounter = 1 To intNumRecs
                                        Dim warehouse As New STRSYS.WAREHOUSE("Initialize")
                                        warehouse = warehouse.FromString(Mid(strInfo, intRecStart, intRecSize), _MySocketProxy.ServerDataType)
                                        ' Only warehouses for which _USERSEC_PXENCM(warehouse.No)
                                        ' is True become rows. A rejected record is still stepped
                                        ' over, because intRecStart advances outside this If.
                                        If _USERSEC_PXENCM(warehouse.No) Then
                                            With _dtWarehouse
                                                Dim dr As DataRow = .NewRow()
                                                dr("District") = warehouse.DiNo
                                                dr("Code") = warehouse.No
                                                dr("Name") = warehouse.Name
                                                dr("NameAbbr") = warehouse.NameAbbr
                                                ' Display is the number, a dash and the name with
                                                ' its trailing spaces trimmed, for example 01 -
                                                ' CENTRAL STORE.
                                                dr("Display") = warehouse.No & " - " & warehouse.Name.TrimEnd()
                                                .Rows.Add(dr)
                                            End With
                                        End If
                                        intRecStart = intRecStart + intRecSize
                                    Next
                                End If

                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select

            Case "50"
                Select Case MH.strOption
                    Case "21"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' Each vendor sequence starts with _booNoVendor False. Only status
                                ' 04 or an unknown code sets it True, so a 03 reply leaves it
                                ' False.
                                _booNoVendor = False
                            Case "02"
                                _IsProcessing = True
                                If intNumRecs > 0 Then
                                    ' The whole payload, not a slice of intRecSize, is decoded
                                    ' into _Vendor, so each reply yields one vendor and a later 02
                                    ' reply overwrites it. FromString is called on the current
                                    ' _Vendor, and its result replaces it.
                                    _Vendor = _Vendor.FromString(strInfo, _MySocketProxy.ServerDataType)
                                End If

                            Case "03"
                                ' warning NOT_ON_FILE 
                                DisplayStatus("")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                ' Fatal error occurred
                                DisplayStatus("")
                                ' With _SurpressVendorError True the server text is not shown, but
                                ' _booNoVendor is still set and the sequence still closes.
                                _booNoVendor = True
                                If (_SurpressVendorError = False) Then
                                    MsgBox(strInfo, , "Requisition Entry")
                                End If
                                remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                ' Fatal error occurred 
                                _booNoVendor = True
                                DisplayStatus("Unknown error ocurred..")
                                remDatabaseEventHandles()
                                _IsProcessing = False
                        End Select
                End Select

        End Select

    End Sub

End Class
