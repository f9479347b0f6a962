' Handles the server's replies for the uncancel form and turns each one into form state: flags, a
' quick-view text array, DataTables and browse arrays. Each reply is picked by its command and
' option codes, then by status. Status 01 resets the target state, 02 carries data that is added
' to it, and 03 and 04 end the exchange by detaching the handlers and clearing _IsProcessing. The
' 02 branches that fill tables or arrays depend on an earlier 01 for the same request, since only
' 01 resets _RecordPointer and sets up the tables. HandleTimeout is the other way a request ends:
' it detaches both handlers when the server does not answer.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase.TELTANORClassMembers
Imports TELTANORSystem.Databases.GLDSYS

Partial Public Class frmChangeUncancel
    Inherits System.Windows.Forms.Form

#Region "Form Level Declarations"


    ''' <summary>
    ''' Runs as the handler for _SCB.NotifyProcessCommand, which remDatabaseEventHandles detaches.
    ''' It is called once per reply packet, so a single request can pass through it several times,
    ''' usually 01, then some number of 02s, then 03 or 04. A command or option code that is not
    ''' listed here falls through without changes, and the handlers stay attached.
    ''' </summary>
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

        ' Both header fields are converted for every reply, including replies that never use them.
        ' A non-numeric size or count raises an exception here before any branch runs.
        Dim ServerRecSize As Integer = CInt(MH.strRec_Size)
        Dim ServerNumberOfRecords As Integer = CInt(MH.strNum_Recs)
        Dim lngRecordCount As Integer
        Dim intIndexStart As Integer

        'breaking these out by server cmd to allow easier expansion/customization,
        'instead of nesting all this in case statements, and to allow codeing of ucmd,
        'and 50 08 processing should it be needed
        Select Case MH.strCmd
            ' Command 04 option 06 only records whether the PO number is auto-assigned. Status 01
            ' clears the flag so that a request with no 02 reply leaves it False.
            Case "04"
                Select Case MH.strOption
                    Case "06"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                _booPOAutoNumbered = False
                            Case "02"
                                _IsProcessing = True
                                ' Mid is 1-based, so this compares characters 8 to 11 of the reply
                                ' with "AUTO".
                                If Mid(strInfo, 8, 4) = "AUTO" Then
                                    _booPOAutoNumbered = True
                                Else
                                    _booPOAutoNumbered = False
                                End If
                            ' Both 03 and 04 end the request the same way here: they clear the
                            ' status line, detach the handlers so that later packets are not
                            ' processed, and release _IsProcessing.
                            Case "03"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            ' Any other status is treated as a failure, but the handlers are still
                            ' detached, so the form does not stay stuck waiting.
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                End Select
            Case "05"
                Select Case MH.strOption
                    Case "02"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' ReDim (0) leaves one empty slot at index 0. Setting the pointer
                                ' to -1 means the first record will land in that same slot, not
                                ' after it.
                                ReDim _POQuickViewText(0)
                                _RecordPointer = -1
                            Case "02"
                                _booPOQuickViewHasData = True
                                ' A 02 reply with a record count of zero still marks the quick
                                ' view as having data but adds no entries.
                                If ServerNumberOfRecords > 0 Then
                                    intIndexStart = 1
                                    ' Quick-view records have a fixed width of 120 characters and
                                    ' ignore the header's record size. Several 02 replies keep
                                    ' adding to the array because _RecordPointer carries over
                                    ' between them.
                                    For lngRecordCount = 1 To ServerNumberOfRecords
                                        _RecordPointer += 1
                                        ' The array grows by one element per record. With three
                                        ' records, the pointer goes 0, 1, 2 and the array ends as
                                        ' (0 To 2).
                                        ReDim Preserve _POQuickViewText(0 To _RecordPointer)
                                        ' The record layout is Type at characters 1-2, SubType at
                                        ' 3-4, LineNumber at 5-8 and Text at 21-120, so characters
                                        ' 9-20 are skipped. For the second record, with the start
                                        ' at 121, Type is 121-122, LineNumber is 125-128 and Text
                                        ' is 141-240.
                                        _POQuickViewText(_RecordPointer).Type = Mid(strInfo, intIndexStart, 2)
                                        _POQuickViewText(_RecordPointer).SubType = Mid(strInfo, intIndexStart + 2, 2)
                                        _POQuickViewText(_RecordPointer).LineNumber = Mid(strInfo, intIndexStart + 4, 4)
                                        _POQuickViewText(_RecordPointer).Text = Mid(strInfo, intIndexStart + 20, 100)
                                        ' Moves the start to the next 120-character record: 1,
                                        ' then 121, then 241, and so on.
                                        intIndexStart = intIndexStart + 120
                                    Next
                                End If
                            Case "03"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                    ' Command 05 option 18 does the same job for the RQ number. Note that its
                    ' "AUTO" test below starts one position later than the PO one.
                    Case "18"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                _booRQAutoNumbered = False
                            Case "02"
                                _IsProcessing = True
                                ' Compares characters 9 to 12 with "AUTO".
                                If Mid(strInfo, 9, 4) = "AUTO" Then
                                    _booRQAutoNumbered = True
                                Else
                                    _booRQAutoNumbered = False
                                End If
                            Case "03"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                End Select
            ' Command 06 option 01 reports three separate yes/no note flags in one reply.
            Case "06"
                If MH.strOption = "01" Then
                    Select Case MH.strStatus
                        Case "01"
                            _IsProcessing = True
                            ' All three flags start False and can only be turned on by a later 02
                            ' reply. A request that ends without a 02 reply therefore reads as no
                            ' notes anywhere.
                            _booPONotesExist = False
                            _booRQNotesExist = False
                            _booPMNotesExist = False
                        Case "02"
                            ' Each of the first three characters is a separate flag. For example,
                            ' "YNY" sets the PO and PM flags and leaves RQ False. A character
                            ' other than "Y" does not clear a flag that an earlier 02 set.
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
                            Call remDatabaseEventHandles()
                            _IsProcessing = False
                        Case "04"
                            DisplayStatus("")
                            ' Only this request and the vendor lookup show the server's text to
                            ' the user on status 04. The other requests clear the status line
                            ' without saying anything.
                            MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change PO Uncancel")
                            Call remDatabaseEventHandles()
                            _IsProcessing = False
                        Case Else
                            DisplayStatus("Unknown error ocurred..")
                            Call remDatabaseEventHandles()
                            _IsProcessing = False
                            Exit Sub
                    End Select
                End If
            ' Command 12 option 02 gets the edit type for the PO.
            Case "12"
                If MH.strOption = "02" Then
                    Select Case MH.strStatus
                        Case "01"
                            _IsProcessing = True
                            ' "N" is the default, kept whenever the server sends no records.
                            _EditPOType = "N"
                        Case "02"
                            _IsProcessing = True
                            If ServerNumberOfRecords > 0 Then
                                ' Only the first character of the reply is used, and only when the
                                ' header says at least one record came back.
                                _EditPOType = Mid(strInfo, 1, 1)
                            End If
                        Case "03"
                            DisplayStatus("")
                            Call remDatabaseEventHandles()
                            _IsProcessing = False
                        Case "04"
                            DisplayStatus("")
                            Call remDatabaseEventHandles()
                            _IsProcessing = False
                        Case Else
                            DisplayStatus("Unknown error ocurred..")
                            Call remDatabaseEventHandles()
                            _IsProcessing = False
                            Exit Sub
                    End Select
                End If
            ' Command 13 loads lookup lists, chosen by option: 01 ship-to addresses, 02 commodity
            ' codes, 03 library messages and 04 routing groups.
            Case "13"
                Select Case MH.strOption
                    Case "01"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                Dim dt As DataTable = _dtShippingAddress
                                ' Clear removes the rows but keeps the columns and the primary
                                ' key, so the table can be refilled by the 02 replies that follow.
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

                                ' RefNo is the key, so every address row added later must have a
                                ' RefNo that differs from all rows already in the table, including
                                ' the blank one added just below. Otherwise Rows.Add raises a
                                ' constraint error.
                                dt.PrimaryKey = New DataColumn() _
                                {
                                    _dtShippingAddress.Columns.Item("RefNo")
                                }

                                ' A blank first row, so the list bound to this table starts with
                                ' an empty choice. Because of it, the table always has one more
                                ' row than _browseShipLocation has entries.
                                Dim nrow As DataRow = dt.NewRow
                                nrow.Item("RefDist") = ""
                                nrow.Item("RefNo") = ""
                                nrow.Item("District") = ""
                                nrow.Item("ShipText1") = ""
                                nrow.Item("ShipText2") = ""
                                nrow.Item("ShipText3") = ""
                                nrow.Item("ShipText4") = ""
                                nrow.Item("ShipText5") = ""
                                nrow.Item("ShipText6") = ""
                                nrow.Item("ShipText") = ""
                                nrow.Item("Display") = ""
                                dt.Rows.Add(nrow)
                                ' This only drops the local reference. _dtShippingAddress still
                                ' holds the table and its rows.
                                dt = Nothing
                                _RecordPointer = -1
                                ' Same pattern as the quick view: one slot at index 0 with the
                                ' pointer at -1, so the first address number overwrites slot 0.
                                ReDim _browseShipLocation(0)
                            Case "02"
                                If ServerNumberOfRecords > 0 Then
                                    intIndexStart = 1
                                    For lngRecordCount = 1 To ServerNumberOfRecords
                                        ' Each record is a slice of ServerRecSize characters from
                                        ' the reply, parsed by the record type using the server's
                                        ' data type. For example, with a size of 300, the second
                                        ' record is characters 301 to 600.
                                        Dim newAdd As New D_SHIP_ADDRESS("Initialize")
                                        newAdd = newAdd.FromString(Mid(strInfo, intIndexStart, ServerRecSize), _MySocketProxy.ServerDataType)
                                        Dim dt As DataTable = _dtShippingAddress
                                        Dim dr As DataRow = dt.NewRow()
                                        dr.Item("RefDist") = CStr(newAdd.DsdRefDist)
                                        dr.Item("RefNo") = CStr(newAdd.DsdNo)
                                        dr.Item("District") = CStr(newAdd.DsdDiNo)
                                        dr.Item("ShipText1") = CStr(newAdd.DsdShipText(0))
                                        dr.Item("ShipText2") = CStr(newAdd.DsdShipText(1))
                                        dr.Item("ShipText3") = CStr(newAdd.DsdShipText(2))
                                        dr.Item("ShipText4") = CStr(newAdd.DsdShipText(3))
                                        dr.Item("ShipText5") = CStr(newAdd.DsdShipText(4))
                                        dr.Item("ShipText6") = CStr(newAdd.DsdShipText(5))
                                        ' Joins the six address lines with five line breaks into
                                        ' one multi-line text. Empty lines are kept, so the line
                                        ' count stays six.
                                        dr.Item("ShipText") = CStr(newAdd.DsdShipText(0)) & vbNewLine & CStr(newAdd.DsdShipText(1)) & vbNewLine & CStr(newAdd.DsdShipText(2)) & vbNewLine & CStr(newAdd.DsdShipText(3)) & vbNewLine & CStr(newAdd.DsdShipText(4)) & vbNewLine & CStr(newAdd.DsdShipText(5))
                                        ' The display text is the first address line followed by
                                        ' the number in brackets. For example, the text "A" with
                                        ' number "7" gives "A (7)".
                                        dr.Item("Display") = CStr(newAdd.DsdShipText(0)) & " (" & CStr(newAdd.DsdNo) & ")"

                                        dt.Rows.Add(dr)
                                        _RecordPointer += 1
                                        ' The array tracks the table row for row, but without the
                                        ' blank first row. After three records, the table has four
                                        ' rows and the array has three entries, at indices 0 to 2.
                                        ReDim Preserve _browseShipLocation(0 To _RecordPointer)
                                        _browseShipLocation(_RecordPointer) = CStr(newAdd.DsdNo)
                                        dt = Nothing
                                        intIndexStart = intIndexStart + ServerRecSize
                                    Next
                                End If
                            Case "03"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                    Case "02"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' Same setup as the addresses, but keyed on Code. No browse array
                                ' is kept for commodities.
                                Dim dt As DataTable = _dtCommodity
                                dt.Clear()
                                dt.Columns.Add("District", Type.GetType("System.String"))
                                dt.Columns.Add("Code", Type.GetType("System.String"))
                                dt.Columns.Add("Name", Type.GetType("System.String"))
                                dt.Columns.Add("NameAbbr", Type.GetType("System.String"))
                                dt.Columns.Add("AuditDate", Type.GetType("System.String"))
                                dt.Columns.Add("AuditID", Type.GetType("System.String"))
                                dt.Columns.Add("AuditTime", Type.GetType("System.String"))

                                dt.PrimaryKey = New DataColumn() _
                                        {
                                            _dtCommodity.Columns.Item("Code")}

                                ' With case-sensitive comparison, codes that differ only in letter
                                ' case, such as "ab" and "AB", count as separate keys and can both
                                ' be added.
                                dt.CaseSensitive = True

                                Dim nrow As DataRow = dt.NewRow
                                nrow.Item("District") = ""
                                nrow.Item("Code") = ""
                                nrow.Item("Name") = ""
                                nrow.Item("NameAbbr") = ""
                                nrow.Item("AuditDate") = ""
                                nrow.Item("AuditID") = ""
                                nrow.Item("AuditTime") = ""
                                dt.Rows.Add(nrow)
                                dt = Nothing
                                ' The pointer is reset here, but the commodity 02 branch below
                                ' never moves it.
                                _RecordPointer = -1
                            Case "02"
                                If ServerNumberOfRecords > 0 Then
                                    intIndexStart = 1
                                    For lngRecordCount = 1 To ServerNumberOfRecords
                                        Dim newCode As New M_COMMODITY("Initialize")
                                        ' Each record is cut by the header's record size, the same
                                        ' way as for addresses. The start index moves on by
                                        ' ServerRecSize per record.
                                        newCode = newCode.FromString(Mid(strInfo, intIndexStart, ServerRecSize), _MySocketProxy.ServerDataType)
                                        With _dtCommodity
                                            Dim dr As DataRow = .NewRow()
                                            dr.Item("District") = CStr(newCode.CmtDist)
                                            dr.Item("Code") = CStr(newCode.CmtCode)
                                            dr.Item("Name") = CStr(newCode.CmtName)
                                            dr.Item("NameAbbr") = CStr(newCode.CmtNameAbbr)
                                            dr.Item("AuditDate") = CStr(newCode.CmtAuditDate)
                                            dr.Item("AuditID") = CStr(newCode.CmtAuditId)
                                            dr.Item("AuditTime") = CStr(newCode.CmtAuditTime)


                                            .Rows.Add(dr)
                                        End With

                                        intIndexStart = intIndexStart + ServerRecSize
                                    Next
                                End If
                            Case "03"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                    Case "03"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' Messages use a blank placeholder row and a parallel
                                ' _browseMessages array, in the same pattern as addresses.
                                Dim dt As DataTable = _dtMessages

                                dt.Clear()
                                ' The empty Catch means that adding columns or the key a second
                                ' time, when the table already has them, does not stop the
                                ' request. The placeholder row is still added after it.
                                Try
                                    dt.Columns.Add("MsgId", Type.GetType("System.String"))
                                    dt.Columns.Add("Text", Type.GetType("System.String"))
                                    dt.PrimaryKey = New DataColumn() _
                                     {
                                         _dtMessages.Columns.Item("MsgId")
                                         }
                                    dt.CaseSensitive = True
                                Catch ex As Exception
                                End Try

                                Dim nrow As DataRow = dt.NewRow
                                nrow.Item("MsgId") = ""
                                nrow.Item("Text") = ""
                                dt.Rows.Add(nrow)
                                dt = Nothing
                                _RecordPointer = -1
                                ReDim _browseMessages(0)
                            Case "02"
                                If ServerNumberOfRecords > 0 Then
                                    intIndexStart = 1
                                    For lngRecordCount = 1 To ServerNumberOfRecords
                                        Dim newMsg As New D_MSG_LIBRARY("Initialize")
                                        newMsg = newMsg.FromString(Mid(strInfo, intIndexStart, ServerRecSize), _MySocketProxy.ServerDataType)
                                        Dim dt As DataTable = _dtMessages

                                        ' Records whose id trims to empty are skipped completely,
                                        ' with no table row and no array entry. So _RecordPointer
                                        ' counts only the records that were kept, and the index
                                        ' start still moves on.
                                        If newMsg.MsgId.Trim <> "" Then
                                            Dim dr As DataRow = dt.NewRow()
                                            dr.Item("MsgId") = CStr(newMsg.MsgId)
                                            ' The ten text lines are joined with nine line breaks
                                            ' into one multi-line text.
                                            dr.Item("Text") = CStr(newMsg.MsgTxt(0)) & vbNewLine & CStr(newMsg.MsgTxt(1)) & vbNewLine & CStr(newMsg.MsgTxt(2)) & vbNewLine & CStr(newMsg.MsgTxt(3)) & vbNewLine & CStr(newMsg.MsgTxt(4)) & vbNewLine & CStr(newMsg.MsgTxt(5)) & vbNewLine & CStr(newMsg.MsgTxt(6)) & vbNewLine & CStr(newMsg.MsgTxt(7)) & vbNewLine & CStr(newMsg.MsgTxt(8)) & vbNewLine & CStr(newMsg.MsgTxt(9))
                                            dt.Rows.Add(dr)
                                            _RecordPointer += 1
                                            ReDim Preserve _browseMessages(0 To _RecordPointer)
                                            _browseMessages(_RecordPointer) = CStr(newMsg.MsgId)
                                        End If
                                        dt = Nothing
                                        intIndexStart = intIndexStart + ServerRecSize
                                    Next
                                End If
                            Case "03"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                    Case "04"
                        Select Case MH.strStatus
                            Case "01"
                                _IsProcessing = True
                                ' The default group starts empty and is only filled if a routing
                                ' record is flagged as primary.
                                _holdDefaultGroup = ""
                                Dim dt As DataTable = _dtRouting

                                dt.Clear()
                                ' Same tolerant setup as messages. No placeholder row is added to
                                ' this table, so its rows are only those the server sends.
                                Try
                                    dt.Columns.Add("District", Type.GetType("System.String"))
                                    dt.Columns.Add("User", Type.GetType("System.String"))
                                    dt.Columns.Add("Group", Type.GetType("System.String"))

                                    ' Group is the key, so two records for the same group would
                                    ' make Rows.Add raise a constraint error.
                                    dt.PrimaryKey = New DataColumn() _
                                     {
                                         _dtRouting.Columns.Item("Group")
                                     }
                                Catch ex As Exception
                                End Try

                                ' No browse array is built for routing. The pointer reset has no
                                ' effect on the 02 branch.
                                dt = Nothing
                                _RecordPointer = -1
                            Case "02"
                                If ServerNumberOfRecords > 0 Then
                                    intIndexStart = 1
                                    For lngRecordCount = 1 To ServerNumberOfRecords
                                        Dim newRouting As New D_REQ_USER_GROUP("Initialize")
                                        newRouting = newRouting.FromString(Mid(strInfo, intIndexStart, ServerRecSize), _MySocketProxy.ServerDataType)
                                        With _dtRouting
                                            Dim dr As DataRow = .NewRow()
                                            dr.Item("District") = CStr(newRouting.RqugDiUser)
                                            dr.Item("User") = CStr(newRouting.RqugUser)
                                            dr.Item("Group") = CStr(newRouting.RqugGroup)

                                            .Rows.Add(dr)

                                            ' If several records are flagged "Y", the last one
                                            ' read wins, since each match overwrites the one
                                            ' before.
                                            If newRouting.RqugPrimary = "Y" Then
                                                _holdDefaultGroup = newRouting.RqugGroup
                                            End If
                                        End With

                                        intIndexStart = intIndexStart + ServerRecSize
                                    Next
                                End If
                            Case "03"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case "04"
                                DisplayStatus("")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                            Case Else
                                DisplayStatus("Unknown error ocurred..")
                                Call remDatabaseEventHandles()
                                _IsProcessing = False
                                Exit Sub
                        End Select
                End Select
            Case "50"
                ' Command 50 option 21 loads a single vendor record.
                If MH.strOption = "21" Then
                    Select Case MH.strStatus
                        Case "01"
                            _IsProcessing = True
                            ' The flag starts False and is set True only by a 04 reply or an
                            ' unknown status.
                            _booNoVendor = False
                        Case "02"
                            _IsProcessing = True
                            If ServerNumberOfRecords > 0 Then
                                ' The whole reply text is parsed as one vendor. The header record
                                ' size is not used to slice it, and a count of zero leaves the
                                ' previous _Vendor as it was.
                                _Vendor = _Vendor.FromString(strInfo, _MySocketProxy.ServerDataType)
                            End If
                        Case "03"
                            DisplayStatus("")
                            Call remDatabaseEventHandles()
                            _IsProcessing = False
                        Case "04"
                            DisplayStatus("")
                            ' Status 04 here means no vendor was found. The server's text is
                            ' shown, and _booNoVendor lets the caller tell this apart from a
                            ' normal 03 end.
                            _booNoVendor = True
                            MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change PO Uncancel")
                            Call remDatabaseEventHandles()
                            _IsProcessing = False
                        Case Else
                            _booNoVendor = True
                            DisplayStatus("Unknown error ocurred..")
                            Call remDatabaseEventHandles()
                            _IsProcessing = False
                            Exit Sub
                    End Select
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Called on every 03, 04 and unknown status to end a request. Both handlers sit in one Try, so
    ''' if the first RemoveHandler raises an error the second is skipped and the error is ignored.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        'Remove our event trap
        Try
            ' After this, later replies on _SCB no longer reach this form until the handler is
            ' added again.
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs as the handler for _SCB.NotifyServerTimeout. Like a normal end of request, it detaches
    ''' both handlers and releases _IsProcessing, then reports the timeout and closes the wait
    ''' indicator.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        ' Each RemoveHandler has its own Try, so a failure removing one handler does not stop the
        ' other from being removed.
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
        Catch ex As Exception
        End Try
        ' Clearing the flag here lets the form start another request even though no 03 or 04 reply
        ' arrived.
        _IsProcessing = False
        DisplayStatus("Server timed out")
        ' An error while closing the progress display is ignored, so the timeout message already
        ' shown stays in place.
        Try
            CloseProgress() 'Wait Icon
        Catch ex As Exception
        End Try
    End Sub

#End Region


End Class
