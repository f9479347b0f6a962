' Holds one order change keyed by district, fiscal year, PO number and requisition number, and
' exchanges it with a server as fixed-width text commands. GetPOCOInfo or GetPOCOHistory stores
' those keys in private fields, and every later lookup, validate/update wrapper and batch sender
' reads them from there, so one of those two must run first. Every server call uses the same
' pattern: wait for any earlier call to finish, attach a handler to the shared callback object
' _SCB, send the command, then pump Windows messages until that handler or HandleTimeout clears
' _IsProcessing. Handlers record the outcome in _booNoError, _RecordsSent, _dbError or the cached
' arrays, and the wrappers and properties report those values back to callers.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.QSSNETBase.TELTANORGlobal
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports System.Text

''' <summary>
''' Members such as _POReqHeader, _SCB, _IsProcessing, _MySocketProxy and the _GLPLRecord,
''' _ReqMessRecord, _POHeaderRec and _PODRecord records are not declared in this class. The code
''' here reads and writes them as shared state across every call, so only one request can be in
''' flight at a time.
''' </summary>
Public Class ChangeOrder
    Inherits Requisition

    ''' <summary>
    ''' Reassigned from _MySocketProxy at the start of every send, so each command goes through
    ''' whatever proxy is current at call time rather than one captured earlier.
    ''' </summary>
    Private _MySocket As TELTANORSocketProxy

    ''' <summary>
    ''' Key fields copied in by GetPOCOInfo and GetPOCOHistory. Every request builder below writes
    ''' them into columns 1-3, 4-7 and 8-13 of its request, so they must be set before any other
    ''' server call.
    ''' </summary>
    Private _District As String
    Private _Year As String
    Private _PONumber As String
    ''' <summary>
    ''' Kept with the other keys but not written into any request here; COGetRequisition passes it
    ''' to RequisitionRecord.
    ''' </summary>
    Private _ReqNumber As String
    ''' <summary>
    ''' Summary row filled field by field from a status 02 reply in ProcessGetPOCOInfo; GetPOCOInfo
    ''' resets it to an empty structure before each request so no value from an earlier order
    ''' survives.
    ''' </summary>
    Private _ChangeInfo As POCOInformation
    ''' <summary>
    ''' Filled and then sorted with SeqNoComparer by ProcessPOCOHistory. GetPOCOHistory sets it to
    ''' Nothing before sending, so it stays Nothing when the reply carries no records or a status
    ''' other than 03.
    ''' </summary>
    Private _ChangeHistory() As HistoryData
    ''' <summary>
    ''' Filled by ProcessPOCOChangeLog; GetPOCOChangeLog clears it to Nothing before each request.
    ''' </summary>
    Private _ChangeLogData() As ChangeLogData
    ''' <summary>
    ''' Filled by ProcessPOCOAccounts; GetPOCOAccounts clears it to Nothing before each request.
    ''' </summary>
    Private _ChangeAccounts() As AccountData
    ''' <summary>
    ''' Outcome of the last validate, update, cancel or uncancel call. Those calls set it False
    ''' before sending and only a status 03 reply sets it True, so a timeout or any other status
    ''' reads as failure. GetPOCOInfo starts it at True instead, and there only a status 04 reply
    ''' turns it False.
    ''' </summary>
    Private _booNoError As Boolean = True
    ''' <summary>
    ''' Server text from a status 04 reply to GetPOCOInfo; emptied at the start of each GetPOCOInfo
    ''' call.
    ''' </summary>
    Private _dbError As String = ""
    ''' <summary>
    ''' Built by AddNewXORecord and serialized by XORecAsString into the XO record at the head of
    ''' every batch send.
    ''' </summary>
    Private _XORecord As XORecord
    ''' <summary>
    ''' Outcome of the last SendChangeHeaderToServer call. The batch senders set it False before
    ''' building, and only a status 03 reply from ProcessChangeHeaderToServer sets it True.
    ''' </summary>
    Private _RecordsSent As Boolean

    Public ReadOnly Property POCOPONumber() As String
        Get
            POCOPONumber = _PONumber
        End Get

    End Property
    Public ReadOnly Property POCOReqNumber() As String
        Get
            POCOReqNumber = _ReqNumber
        End Get
    End Property

    ''' <summary>
    ''' True only when the header status is exactly "C". If reading the header throws, the Catch
    ''' falls through to the False assignment below, so a missing header reports as not cancelled.
    ''' </summary>
    Public ReadOnly Property POIsCancelled() As Boolean
        Get
            Try
                If _POReqHeader.Status = "C" Then
                    POIsCancelled = True
                    Exit Property
                End If
            Catch ex As Exception
            End Try
            POIsCancelled = False
        End Get
    End Property

    ''' <summary>
    ''' Counts history entries whose trimmed TypeCode is "$CANXL" against those with "$UNCXL" and
    ''' reports True when the first count is larger. For example, two "$CANXL" entries and one
    ''' "$UNCXL" give 2 &gt; 1, so True; one of each gives False. With no history loaded, UBound
    ''' throws inside the inner Try, both counts stay 0 and the result is False.
    ''' </summary>
    Public ReadOnly Property HistoryShowsCanceled() As Boolean
        Get
            Try
                Dim acnt As Integer = 0
                Dim uncnt As Integer = 0
                Try
                    For idx = 0 To UBound(_ChangeHistory)
                        Select Case _ChangeHistory(idx).TypeCode.Trim
                            Case "$CANXL"
                                acnt = acnt + 1
                            Case "$UNCXL"
                                uncnt = uncnt + 1
                        End Select
                    Next
                Catch ex As Exception

                End Try
                If acnt > uncnt Then
                    HistoryShowsCanceled = True
                    Exit Property
                End If
            Catch ex As Exception
                ' Any error outside the counting loop reports True, the opposite default from the
                ' inner Catch.
                HistoryShowsCanceled = True
                Exit Property
            End Try
            HistoryShowsCanceled = False
        End Get
    End Property

    ''' <summary>
    ''' Returns the text saved by ProcessGetPOCOInfo on a status 04 reply, or an empty string if
    ''' reading it throws.
    ''' </summary>
    Friend ReadOnly Property dbError() As String
        Get
            Try
                dbError = _dbError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' With Option Strict Off, the string field converts implicitly to Integer, so "0003" gives 3.
    ''' A blank or non-numeric value throws and the Catch returns 0.
    ''' </summary>
    Friend ReadOnly Property PaymentsMade() As Integer
        Get
            Try
                PaymentsMade = _ChangeInfo.PaymentsMade
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' True only when PaymentsPending converts to exactly 0, for example "   0". A blank or
    ''' non-numeric value makes CInt throw, and the empty Catch falls through to False.
    ''' </summary>
    Friend ReadOnly Property NoPaymentsPending() As Boolean
        Get
            Try
                If CInt(_ChangeInfo.PaymentsPending) = 0 Then
                    NoPaymentsPending = True
                    Exit Property
                End If
            Catch ex As Exception

            End Try
            NoPaymentsPending = False

        End Get
    End Property


    ''' <summary>
    ''' POCOInformation is a structure, so the caller receives a copy, and changing it does not
    ''' alter _ChangeInfo.
    ''' </summary>
    Friend ReadOnly Property ChangeInfo() As POCOInformation
        Get
            Try
                ChangeInfo = _ChangeInfo
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Arrays are reference types, so the caller shares the cached array and any element it changes
    ''' is changed here too. The value is Nothing until a history reply with records arrives.
    ''' </summary>
    Friend ReadOnly Property ChangeHistory() As HistoryData()
        Get
            Try
                ChangeHistory = _ChangeHistory
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Friend ReadOnly Property ChangeAccounts() As AccountData()
        Get
            Try
                ChangeAccounts = _ChangeAccounts
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Friend ReadOnly Property LogData() As ChangeLogData()
        Get
            Try
                LogData = _ChangeLogData
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Lays the XO record out as 161 fixed columns: district 1-3, year 4-7, PO number 8-13,
    ''' effective date as CCYYMMDD 14-21, then four 30-character description lines at 22, 52, 82 and
    ''' 112. Columns 142-161 stay blank. The batch senders announce this record with length "0161",
    ''' so the width must not change.
    ''' </summary>
    Public ReadOnly Property XORecAsString() As String
        Get
            Try
                Dim holdRecord As String = ""
                ' The Mid statement only replaces characters already in the string and never
                ' lengthens it, so the buffer is padded to its full width before any field is
                ' written.
                holdRecord = holdRecord.PadRight(161, " ")
                With _XORecord
                    ' A district longer than 3 characters is cut to 3 by the Mid length. A shorter
                    ' one fills only its own characters and leaves the remaining columns as
                    ' spaces.
                    Mid$(holdRecord, 1, 3) = .District
                    Mid$(holdRecord, 4, 4) = .FY
                    Mid$(holdRecord, 8, 6) = .PONumber
                    Mid(holdRecord, 14, 8) = getCCYYMMDDStringFromDate(.EffectiveDate)
                    ' PadRight widens a short line but never shortens a long one; the Mid length
                    ' of 30 does the cutting. A 35-character line therefore keeps only its first
                    ' 30 characters, and a 10-character line is followed by 20 spaces.
                    Mid(holdRecord, 22, 30) = .DescLine1.PadRight(30, " ")
                    Mid(holdRecord, 52, 30) = .DescLine2.PadRight(30, " ")
                    Mid(holdRecord, 82, 30) = .DescLine3.PadRight(30, " ")
                    Mid(holdRecord, 112, 30) = .DescLine4.PadRight(30, " ")
                End With
                XORecAsString = holdRecord
            Catch ex As Exception
                ' If a description line was never assigned, .PadRight on Nothing throws and the
                ' whole record comes back empty. AddNewXORecord always sets all four lines, so it
                ' must run before any batch send.
                Return ""
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the XO record from the stored keys, the given effective date and up to four note
    ''' lines, discarding whatever record existed before.
    ''' </summary>
    Friend Sub AddNewXORecord(ByVal EffectiveDate As Date, ByVal holdNote() As String)
        ' Assigning Nothing to the structure resets every field to its default, so no description
        ' line from an earlier note carries over.
        _XORecord = Nothing
        With _XORecord
            .District = _District
            .FY = _Year
            .PONumber = _PONumber

            .EffectiveDate = EffectiveDate
            .DescLine1 = ""
            .DescLine2 = ""
            .DescLine3 = ""
            .DescLine4 = ""
            ' Only indexes 0 to 3 map onto DescLine1-4, and extra entries are ignored. Blank or
            ' all-space entries leave their line "". For example, {"A", "  ", "C"} gives DescLine1
            ' "A", DescLine2 "" and DescLine3 "C". A Nothing array leaves all four lines empty.
            If Not IsNothing(holdNote) Then
                For idx = 0 To UBound(holdNote)
                    If holdNote(idx).Trim <> "" Then
                        If idx = 0 Then
                            .DescLine1 = holdNote(idx)
                        End If
                        If idx = 1 Then
                            .DescLine2 = holdNote(idx)
                        End If
                        If idx = 2 Then
                            .DescLine3 = holdNote(idx)
                        End If
                        If idx = 3 Then
                            .DescLine4 = holdNote(idx)
                        End If
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads the requisition for the stored keys through RequisitionRecord and then calls
    ''' RebuildAccountsForPOCO. It always returns an empty string, so callers learn nothing about
    ''' success from the result.
    ''' </summary>
    Friend Function COGetRequisition() As String

        ' Passes characters 2-3 of the district and the last two characters of the four-character
        ' year. For example, district "X12" gives "12" and year "0123" gives "23". The item
        ' argument is a fixed "000000".
        RequisitionRecord(Mid(_District, 2, 2), Mid(_Year, 3, 2), _ReqNumber, "000000")

        RebuildAccountsForPOCO()
        COGetRequisition = ""
    End Function

    ''' <summary>
    ''' Sends a batch that holds only the *RST marker and the XO record, and returns whether the
    ''' server acknowledged it with status 03.
    ''' </summary>
    Protected Friend Function XORecordSentToServer() As Boolean

        _RecordsSent = False

        _MySocket = _MySocketProxy

        Dim holdCmd As New System.Text.StringBuilder

        Dim lngTotalSize As Integer
        ' 9 is the *RST record's size: a 4-character tag, the 4-digit length "0001" and a
        ' 1-character body.
        lngTotalSize = 9
        holdCmd.Append("*RST")
        holdCmd.Append("0001")
        holdCmd.Append(" ")


        ' 169 is the XO record's size: 8 characters of tag and length plus the 161-character body
        ' from XORecAsString.
        lngTotalSize = lngTotalSize + 169
        holdCmd.Append("XO  ")
        holdCmd.Append("0161")
        holdCmd.Append(XORecAsString)

        Call SendChangeHeaderToServer(holdCmd.ToString)

        If _RecordsSent = False Then
            XORecordSentToServer = False
            Exit Function
        End If

        XORecordSentToServer = True

    End Function


    ''' <summary>
    ''' Streams the change header to the server as a sequence of tagged records: *RST, XO, MD
    ''' (requisition header), then optional GLPL, GD messages, MISC, POH and POD records. Each
    ''' record is a 4-character tag, a 4-digit zero-padded body length and the body. Whenever the
    ''' next record would push the running total past 7000 characters, the pending buffer is sent
    ''' and a new one is started. It returns False as soon as any batch is not acknowledged.
    ''' </summary>
    Protected Friend Function ChangeHeaderSentToServer() As Boolean

        _RecordsSent = False

        _MySocket = _MySocketProxy

        Dim holdCmd As New System.Text.StringBuilder

        Dim lngTotalSize As Integer
        lngTotalSize = 0

        lngTotalSize = lngTotalSize + 9
        holdCmd.Append("*RST")
        holdCmd.Append("0001")
        holdCmd.Append(" ")

        lngTotalSize = lngTotalSize + 169
        holdCmd.Append("XO  ")
        holdCmd.Append("0161")
        holdCmd.Append(XORecAsString)

        ' Record widths come from each record type's GetSize for the server's data type, so the
        ' announced length and the body from AsString must agree. No flush check is needed before
        ' MD because it is always in the first batch, right after the two fixed records.
        Dim lngSize As Integer = PO_REQ_HEADER.GetSize(_MySocket.ServerDataType)
        lngTotalSize = lngTotalSize + lngSize + 8
        holdCmd.Append("MD  ")
        ' The length is written as four zero-padded digits, for example 250 becomes "0250".
        holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
        holdCmd.Append(_POReqHeader.AsString(_MySocket.ServerDataType))

        ' GLPL is sent only when the record exists and its GlplNo has been set.
        If Not IsNothing(_GLPLRecord) AndAlso Not IsNothing(_GLPLRecord.GlplNo) Then

            lngSize = PO_REQ_ADDTL.GetSize(_MySocket.ServerDataType)
            ' Flush rule used for every record below. For example, with 6900 characters pending
            ' and a 120-character record, 6900 + 120 + 8 = 7028 exceeds 7000, so the pending
            ' buffer is sent first and the record then opens a new buffer with a total of 128.
            If lngTotalSize + lngSize + 8 > 7000 Then
                Call SendChangeHeaderToServer(holdCmd.ToString)

                ' A rejected batch stops the whole send at once. Batches already sent are not
                ' recalled.
                If _RecordsSent = False Then
                    ChangeHeaderSentToServer = False
                    Exit Function
                Else
                    ' After a flush the count restarts at zero and the new buffer starts without
                    ' the *RST and XO records; only the first batch carries them.
                    lngTotalSize = 0
                    holdCmd = Nothing
                    holdCmd = New StringBuilder
                End If
            End If
            lngTotalSize = lngTotalSize + lngSize + 8
            holdCmd.Append("GLPL")
            holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
            holdCmd.Append(_GLPLRecord.AsString(_MySocket.ServerDataType))
        End If

        ' Message records are sized once, since every GD record has the same width.
        If Not IsNothing(_ReqMessRecord) Then

            lngSize = PO_REQ_MSG.GetSize(_MySocket.ServerDataType)
            Dim intCount As Integer = 0
            Dim lngMsgAdded As Boolean = False
            For intCount = 0 To UBound(_ReqMessRecord)

                ' Entries with a blank MsgId are skipped, and lngMsgAdded notes whether any real
                ' message was queued.
                If Not _ReqMessRecord(intCount).MsgId.Trim = "" Then
                    lngMsgAdded = True
                    If lngTotalSize + lngSize + 8 > 7000 Then
                        Call SendChangeHeaderToServer(holdCmd.ToString)

                        If _RecordsSent = False Then
                            ChangeHeaderSentToServer = False
                            Exit Function

                        Else
                            lngTotalSize = 0
                            holdCmd = Nothing
                            holdCmd = New StringBuilder
                        End If
                    End If
                    lngTotalSize = lngTotalSize + lngSize + 8
                    holdCmd.Append("GD  ")
                    holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                    holdCmd.Append(_ReqMessRecord(intCount).AsString(_MySocket.ServerDataType))
                End If
            Next

            ' When the message array exists but holds no message with a non-blank MsgId, one
            ' placeholder GD record is sent in its place, so this section always yields at least
            ' one GD record.
            If lngMsgAdded = False Then
                If lngTotalSize + lngSize + 8 > 7000 Then
                    Call SendChangeHeaderToServer(holdCmd.ToString)
                    If _RecordsSent = False Then
                        ChangeHeaderSentToServer = False
                        Exit Function
                    Else
                        lngTotalSize = 0
                        holdCmd = Nothing
                        holdCmd = New StringBuilder
                    End If

                End If
                lngTotalSize = lngTotalSize + lngSize + 8

                ' The placeholder carries the District, Year and ReqNumber members with line "00",
                ' sequence "00", blank tag and kind and an empty MsgId.
                Dim gd As PO_REQ_MSG = New PO_REQ_MSG("Initialize")
                gd.RefDist = District
                gd.RefYear = Year
                gd.PrNo = ReqNumber
                gd.LineNo = "00"
                gd.Tag = " "
                gd.Kind = " "
                gd.SeqNo = "00"
                gd.MsgId = ""
                holdCmd.Append("GD  ")
                holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                holdCmd.Append(gd.AsString(_MySocket.ServerDataType))
            End If

        End If

        ' MISC is skipped when MiscRecAsString is blank. Its width is fixed at 128, so it uses a
        ' literal "0128" rather than a GetSize call.
        If MiscRecAsString.Trim <> "" Then

            'MISC record will be added to this file as well.
            If lngTotalSize + 128 + 8 > 7000 Then
                Call SendChangeHeaderToServer(holdCmd.ToString)

                If _RecordsSent = False Then
                    ChangeHeaderSentToServer = False
                    Exit Function

                Else
                    lngTotalSize = 0
                    holdCmd = Nothing
                    holdCmd = New StringBuilder
                End If
            End If
            lngTotalSize = lngTotalSize + 128 + 8
            holdCmd.Append("MISC")
            holdCmd.Append("0128")
            holdCmd.Append(MiscRecAsString)
        End If

        If Not IsNothing(_POHeaderRec) AndAlso Not IsNothing(_POHeaderRec.PohxNo) Then

            ' The header records how many detail records follow: UBound + 1, so three POD entries
            ' (UBound 2) give 3. It is set before serializing so the POH body carries the current
            ' count.
            _POHeaderRec.PohxAtiMax = UBound(_PODRecord) + 1

            lngSize = PO_HEADER.GetSize(_MySocket.ServerDataType)
            If lngTotalSize + lngSize + 8 > 7000 Then
                Call SendChangeHeaderToServer(holdCmd.ToString)

                If _RecordsSent = False Then
                    ChangeHeaderSentToServer = False
                    Exit Function
                Else
                    lngTotalSize = 0
                    holdCmd = Nothing
                    holdCmd = New StringBuilder
                End If
            End If
            lngTotalSize = lngTotalSize + lngSize + 8
            holdCmd.Append("POH ")
            holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
            holdCmd.Append(_POHeaderRec.AsString(_MySocket.ServerDataType))

        End If

        ' Detail records follow their POH record in the same order as the array.
        If Not IsNothing(_PODRecord) Then

            lngSize = PO_DETAIL.GetSize(_MySocket.ServerDataType)

            Dim intCount As Integer = 0
            For intCount = 0 To UBound(_PODRecord)
                If lngTotalSize + lngSize + 8 > 7000 Then
                    Call SendChangeHeaderToServer(holdCmd.ToString)

                    If _RecordsSent = False Then
                        ChangeHeaderSentToServer = False
                        Exit Function
                    Else
                        lngTotalSize = 0
                        holdCmd = Nothing
                        holdCmd = New StringBuilder
                    End If
                End If
                lngTotalSize = lngTotalSize + lngSize + 8
                holdCmd.Append("POD ")
                holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                holdCmd.Append(_PODRecord(intCount).AsString(_MySocket.ServerDataType))
            Next

        End If

        ' Sends whatever is still pending. Each flush is followed by at least one appended record,
        ' so this final batch is never empty.
        Call SendChangeHeaderToServer(holdCmd.ToString)

        If _RecordsSent = False Then
            ChangeHeaderSentToServer = False
            Exit Function

        End If

        ChangeHeaderSentToServer = True

    End Function

    ''' <summary>
    ''' Validate and update wrappers share one builder each: True asks the server only to check the
    ''' change, False also sets the commit flag "Y". Both block until the reply and then return
    ''' _booNoError as set by the handler.
    ''' </summary>
    Protected Friend Function ValidChangeHeaderData() As Boolean
        Call UpdateChangeHeader(True)
        Return _booNoError

    End Function

    Protected Friend Function ChangeHeaderDataUpdated() As Boolean
        Call UpdateChangeHeader(False)
        Return _booNoError

    End Function

    Protected Friend Function ValidMergeData(pData As MergeData) As Boolean
        Call UpdateMergeItem(True, pData)
        Return _booNoError

    End Function


    Protected Friend Function MergeDataUpdated(pData As MergeData) As Boolean
        Call UpdateMergeItem(False, pData)
        Return _booNoError

    End Function

    ''' <summary>
    ''' Sends the same leading records as ChangeHeaderSentToServer (*RST, XO, MD, GLPL, GD, MISC),
    ''' then RQE, POH, POD, XDXP, XDX, DLX and IDX records, with the same 7000-character flush rule
    ''' and the same stop on the first unacknowledged batch.
    ''' </summary>
    Protected Friend Function ChangeItemSentToServer() As Boolean

        _RecordsSent = False

        _MySocket = _MySocketProxy

        Dim holdCmd As New System.Text.StringBuilder

        Dim lngTotalSize As Integer = 0
        Dim lngSize As Integer = 0

        lngTotalSize = lngTotalSize + 9
        holdCmd.Append("*RST")
        holdCmd.Append("0001")
        holdCmd.Append(" ")

        lngTotalSize = lngTotalSize + 169
        holdCmd.Append("XO  ")
        holdCmd.Append("0161")
        holdCmd.Append(XORecAsString)

        lngSize = PO_REQ_HEADER.GetSize(_MySocket.ServerDataType)
        lngTotalSize = lngTotalSize + lngSize + 8
        holdCmd.Append("MD  ")
        holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
        holdCmd.Append(_POReqHeader.AsString(_MySocket.ServerDataType))

        If Not IsNothing(_GLPLRecord) AndAlso Not IsNothing(_GLPLRecord.GlplNo) Then

            lngSize = PO_REQ_ADDTL.GetSize(_MySocket.ServerDataType)
            If lngTotalSize + lngSize + 8 > 7000 Then
                Call SendChangeHeaderToServer(holdCmd.ToString)

                If _RecordsSent = False Then
                    ChangeItemSentToServer = False
                    Exit Function

                Else
                    lngTotalSize = 0
                    holdCmd = Nothing
                    holdCmd = New StringBuilder
                End If
            End If
            lngTotalSize = lngTotalSize + lngSize + 8
            holdCmd.Append("GLPL")
            holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
            holdCmd.Append(_GLPLRecord.AsString(_MySocket.ServerDataType))
        End If

        If Not IsNothing(_ReqMessRecord) Then

            lngSize = PO_REQ_MSG.GetSize(_MySocket.ServerDataType)
            Dim intCount As Integer = 0
            Dim lngMsgAdded As Boolean = False
            For intCount = 0 To UBound(_ReqMessRecord)

                If Not _ReqMessRecord(intCount).MsgId.Trim = "" Then
                    lngMsgAdded = True
                    If lngTotalSize + lngSize + 8 > 7000 Then
                        Call SendChangeHeaderToServer(holdCmd.ToString)

                        If _RecordsSent = False Then
                            ChangeItemSentToServer = False
                            Exit Function

                        Else
                            lngTotalSize = 0
                            holdCmd = Nothing
                            holdCmd = New StringBuilder
                        End If
                    End If
                    lngTotalSize = lngTotalSize + lngSize + 8
                    holdCmd.Append("GD  ")
                    holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                    holdCmd.Append(_ReqMessRecord(intCount).AsString(_MySocket.ServerDataType))
                End If
            Next

            If lngMsgAdded = False Then
                If lngTotalSize + lngSize + 8 > 7000 Then
                    Call SendChangeHeaderToServer(holdCmd.ToString)
                    If _RecordsSent = False Then
                        ChangeItemSentToServer = False
                        Exit Function
                    Else
                        lngTotalSize = 0
                        holdCmd = Nothing
                        holdCmd = New StringBuilder
                    End If

                End If
                lngTotalSize = lngTotalSize + lngSize + 8

                Dim gd As PO_REQ_MSG = New PO_REQ_MSG("Initialize")
                gd.RefDist = District
                gd.RefYear = Year
                gd.PrNo = ReqNumber
                gd.LineNo = "00"
                gd.Tag = " "
                gd.Kind = " "
                gd.SeqNo = "00"
                gd.MsgId = ""
                holdCmd.Append("GD  ")
                holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                holdCmd.Append(gd.AsString(_MySocket.ServerDataType))
            End If

        End If

        If MiscRecAsString.Trim <> "" Then

            'MISC record will be added to this file as well.
            If lngTotalSize + 128 + 8 > 7000 Then
                Call SendChangeHeaderToServer(holdCmd.ToString)

                If _RecordsSent = False Then
                    ChangeItemSentToServer = False
                    Exit Function

                Else
                    lngTotalSize = 0
                    holdCmd = Nothing
                    holdCmd = New StringBuilder
                End If
            End If
            lngTotalSize = lngTotalSize + 128 + 8
            holdCmd.Append("MISC")
            holdCmd.Append("0128")
            holdCmd.Append(MiscRecAsString)
        End If

        ' Every RQE entry is sent, in array order.
        If Not IsNothing(_RQERecord) Then

            lngSize = D_REQ_ENC.GetSize(_MySocket.ServerDataType)
            Dim intCount As Integer = 0
            For intCount = 0 To UBound(_RQERecord)
                If lngTotalSize + lngSize + 8 > 7000 Then
                    Call SendChangeHeaderToServer(holdCmd.ToString)

                    If _RecordsSent = False Then
                        ChangeItemSentToServer = False
                        Exit Function
                    Else
                        lngTotalSize = 0
                        holdCmd = Nothing
                        holdCmd = New StringBuilder
                    End If
                End If
                lngTotalSize = lngTotalSize + lngSize + 8
                holdCmd.Append("RQE ")
                holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                holdCmd.Append(_RQERecord(intCount).AsString(_MySocket.ServerDataType))

            Next
        End If


        If Not IsNothing(_POHeaderRec) AndAlso Not IsNothing(_POHeaderRec.PohxNo) Then

            ' Counts detail records for the POH header exactly as in ChangeHeaderSentToServer.
            _POHeaderRec.PohxAtiMax = UBound(_PODRecord) + 1

            lngSize = PO_HEADER.GetSize(_MySocket.ServerDataType)
            If lngTotalSize + lngSize + 8 > 7000 Then
                Call SendChangeHeaderToServer(holdCmd.ToString)

                If _RecordsSent = False Then
                    ChangeItemSentToServer = False
                    Exit Function
                Else
                    lngTotalSize = 0
                    holdCmd = Nothing
                    holdCmd = New StringBuilder
                End If
            End If
            lngTotalSize = lngTotalSize + lngSize + 8
            holdCmd.Append("POH ")
            holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
            holdCmd.Append(_POHeaderRec.AsString(_MySocket.ServerDataType))
        End If

        If Not IsNothing(_PODRecord) Then

            lngSize = PO_DETAIL.GetSize(_MySocket.ServerDataType)

            Dim intCount As Integer = 0
            For intCount = 0 To UBound(_PODRecord)
                If lngTotalSize + lngSize + 8 > 7000 Then
                    Call SendChangeHeaderToServer(holdCmd.ToString)

                    If _RecordsSent = False Then
                        ChangeItemSentToServer = False
                        Exit Function
                    Else
                        lngTotalSize = 0
                        holdCmd = Nothing
                        holdCmd = New StringBuilder
                    End If
                End If
                lngTotalSize = lngTotalSize + lngSize + 8
                holdCmd.Append("POD ")
                holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                holdCmd.Append(_PODRecord(intCount).AsString(_MySocket.ServerDataType))
            Next

        End If

        ' The same PO_REQ_ACCT array type feeds two tags: XDXP takes only entries whose line
        ' number is 0.
        If Not IsNothing(_XDXPRecord) Then

            lngSize = PO_REQ_ACCT.GetSize(_MySocket.ServerDataType)

            Dim intCount As Integer = 0
            For intCount = 0 To UBound(_XDXPRecord)
                ' CInt turns "00" into 0. A non-numeric LineNo throws here, and nothing in this
                ' method catches it.
                If CInt(_XDXPRecord(intCount).LineNo) = 0 Then
                    If lngTotalSize + lngSize + 8 > 7000 Then
                        Call SendChangeHeaderToServer(holdCmd.ToString)

                        If _RecordsSent = False Then
                            ChangeItemSentToServer = False
                            Exit Function

                        Else
                            lngTotalSize = 0
                            holdCmd = Nothing
                            holdCmd = New StringBuilder
                        End If
                    End If
                    lngTotalSize = lngTotalSize + lngSize + 8
                    holdCmd.Append("XDXP")
                    holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                    holdCmd.Append(_XDXPRecord(intCount).AsString(_MySocket.ServerDataType))
                End If
            Next

        End If

        ' XDX takes only entries with a non-zero line number, the complement of the XDXP filter
        ' above.
        If Not IsNothing(_XDXRecord) Then

            lngSize = PO_REQ_ACCT.GetSize(_MySocket.ServerDataType)

            Dim intCount As Integer = 0
            For intCount = 0 To UBound(_XDXRecord)
                If CInt(_XDXRecord(intCount).LineNo) <> 0 Then
                    If lngTotalSize + lngSize + 8 > 7000 Then
                        Call SendChangeHeaderToServer(holdCmd.ToString)

                        If _RecordsSent = False Then
                            ChangeItemSentToServer = False
                            Exit Function

                        Else
                            lngTotalSize = 0
                            holdCmd = Nothing
                            holdCmd = New StringBuilder
                        End If
                    End If
                    lngTotalSize = lngTotalSize + lngSize + 8
                    holdCmd.Append("XDX ")
                    holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                    holdCmd.Append(_XDXRecord(intCount).AsString(_MySocket.ServerDataType))
                End If
            Next

        End If


        ' DLX records are sized with PO_REQ_ITEM.GetSize.
        If Not IsNothing(_DLXRecord) Then

            lngSize = PO_REQ_ITEM.GetSize(_MySocket.ServerDataType)

            Dim intCount As Integer = 0
            For intCount = 0 To UBound(_DLXRecord)
                If lngTotalSize + lngSize + 8 > 7000 Then
                    Call SendChangeHeaderToServer(holdCmd.ToString)

                    If _RecordsSent = False Then
                        ChangeItemSentToServer = False
                        Exit Function
                    Else
                        lngTotalSize = 0
                        holdCmd = Nothing
                        holdCmd = New StringBuilder
                    End If
                End If
                ' A blank SubjTax is replaced with "N" in the stored record itself before
                ' serializing, so the change persists after the send. A Nothing value does not
                ' equal "" under this comparison, and any error here is ignored.
                Try
                    If _DLXRecord(intCount).SubjTax = "" Then _DLXRecord(intCount).SubjTax = "N"
                Catch ex As Exception

                End Try
                lngTotalSize = lngTotalSize + lngSize + 8
                holdCmd.Append("DLX ")
                holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                holdCmd.Append(_DLXRecord(intCount).AsString(_MySocket.ServerDataType))
            Next

        End If

        ' IDX records are sized with PO_REQ_DESC.GetSize and sent in array order, closing the item
        ' sequence.
        If Not IsNothing(_IDXRecord) Then

            lngSize = PO_REQ_DESC.GetSize(_MySocket.ServerDataType)

            Dim intCount As Integer = 0
            For intCount = 0 To UBound(_IDXRecord)
                If lngTotalSize + lngSize + 8 > 7000 Then

                    Call SendChangeHeaderToServer(holdCmd.ToString)

                    If _RecordsSent = False Then
                        ChangeItemSentToServer = False
                        Exit Function


                    Else
                        lngTotalSize = 0
                        holdCmd = Nothing
                        holdCmd = New StringBuilder
                    End If
                End If
                lngTotalSize = lngTotalSize + lngSize + 8
                holdCmd.Append("IDX ")
                holdCmd.Append(lngSize.ToString.PadLeft(4, "0"))
                holdCmd.Append(_IDXRecord(intCount).AsString(_MySocket.ServerDataType))

            Next

        End If

        ' Sends the final pending buffer, which holds at least one record.
        Call SendChangeHeaderToServer(holdCmd.ToString)

        If _RecordsSent = False Then
            ChangeItemSentToServer = False
            Exit Function

        End If

        ChangeItemSentToServer = True

    End Function


    ''' <summary>
    ''' Validate and commit wrappers for item changes; they differ only in the flag UpdateChangeItem
    ''' writes at column 16.
    ''' </summary>
    Protected Friend Function ValidChangeItemData() As Boolean
        Call UpdateChangeItem(True)
        Return _booNoError

    End Function

    Protected Friend Function ChangeItemDataUpdated() As Boolean
        Call UpdateChangeItem(False)
        Return _booNoError

    End Function

    ''' <summary>
    ''' The account array is passed ByRef, but UpdateAccounts only reads it to build the request.
    ''' </summary>
    Protected Friend Function ValidAddReplaceAcct(ByRef holdRecords() As AcctChangeData) As Boolean
        Call UpdateAccounts(True, holdRecords)
        Return _booNoError
    End Function

    Protected Friend Function UpdateAddReplaceAcct(ByRef holdRecords() As AcctChangeData) As Boolean
        Call UpdateAccounts(False, holdRecords)
        Return _booNoError
    End Function

    ''' <summary>
    ''' The item numbers are sent as a count followed by 4-digit entries; see UpdateDeleteItem.
    ''' </summary>
    Protected Friend Function ValidDeleteItemData(ByVal holdItemNum() As String) As Boolean
        Call UpdateDeleteItem(True, holdItemNum)
        Return _booNoError
    End Function

    Protected Friend Function DeleteItemDataUpdated(ByVal holdItemNum() As String) As Boolean
        Call UpdateDeleteItem(False, holdItemNum)
        Return _booNoError

    End Function

    ''' <summary>
    ''' There is no validate variant for description changes; the request always carries "00" in
    ''' columns 14-15.
    ''' </summary>
    Protected Friend Function ChangeDescDataUpdated() As Boolean
        Call UpdateChangeDesc()
        Return _booNoError

    End Function

    Protected Friend Function ValidAddItemData() As Boolean
        Call UpdateAddItem(True)
        Return _booNoError

    End Function

    Protected Friend Function AddItemDataUpdated() As Boolean
        Call UpdateAddItem(False)
        Return _booNoError

    End Function

    ''' <summary>
    ''' Cancel and uncancel send the same 63-character request and differ only in the command option
    ''' sent. Both return _booNoError after the reply.
    ''' </summary>
    Protected Friend Function ChangeOrderCancelled(ByVal Description As String) As Boolean
        Call CancelChangeOrder(Description)
        Return _booNoError

    End Function

    Protected Friend Function ChangeOrderUncancelled(ByVal Description As String) As Boolean
        Call UncancelChangeOrder(Description)
        Return _booNoError
    End Function

    ''' <summary>
    ''' Builds a 63-character request with the keys in columns 1-13 and the description in columns
    ''' 14-43; a description longer than 30 characters is cut to 30. The function result is always
    ''' Nothing, and the outcome is reported through _booNoError.
    ''' </summary>
    Private Function UncancelChangeOrder(ByVal Description As String) As String
        UncancelChangeOrder = Nothing
        _booNoError = False

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(63, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
            Mid(holdRequest, 14, 30) = Description.PadRight(30, " ")
        Catch ex As Exception

        End Try
        ' Waits for any earlier request on the shared callback to finish. Application.DoEvents
        ' keeps the UI and the socket callbacks running, so the earlier handler can clear the
        ' flag.
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        ' Each command switches caching off and clears the cached records, so replies from an
        ' earlier lookup are not mixed in.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        ' The handler is attached per call and detached by remDatabaseEventHandles on a final
        ' status or a timeout. If it were left attached, later replies would reach it too.
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessUncancelChangeOrder
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        ' The command and option codes sent here, "08" and "02", are the pair
        ' ProcessUncancelChangeOrder checks before acting.
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "08", "02", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' Blocks until the handler or HandleTimeout clears _IsProcessing, which makes the call
        ' synchronous for its caller.
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Statuses 01 and 02 keep the wait running. Status 03 detaches the handlers and marks success.
    ''' Status 04 and any other status detach them, mark failure and show the server's text in a
    ''' message box. Replies to other commands are ignored.
    ''' </summary>
    Private Sub ProcessUncancelChangeOrder(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "08" And MH.strOption = "02" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _booNoError = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Cancel")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Cancel")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same request layout as UncancelChangeOrder, sent with command "08" and option "01".
    ''' </summary>
    Private Function CancelChangeOrder(ByVal Description As String) As String
        CancelChangeOrder = Nothing
        _booNoError = False

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(63, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
            Mid(holdRequest, 14, 30) = Description.PadRight(30, " ")
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessCancelChangeOrder
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "08", "01", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Same status handling as ProcessUncancelChangeOrder, but it matches only command "08" with
    ''' option "01".
    ''' </summary>
    Private Sub ProcessCancelChangeOrder(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "08" And MH.strOption = "01" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _booNoError = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Cancel")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Cancel")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Request layout: keys in columns 1-7, source year in 8-11, source PO in 12-17, source
    ''' requisition in 18-23, target PO in 24-29, commit flag in 30, delete-source flag in 31 and a
    ''' 4-digit item count in 32-35. The item numbers follow as 4-digit entries.
    ''' </summary>
    Private Function UpdateMergeItem(ValidateMode As Boolean, pData As MergeData) As String
        UpdateMergeItem = Nothing
        _booNoError = False

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(35, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 4) = pData.SourceFY
            Mid(holdRequest, 12, 6) = pData.SourcePO
            Mid(holdRequest, 18, 6) = pData.SourceReq
            Mid(holdRequest, 24, 6) = _PONumber
            If Not ValidateMode Then
                Mid(holdRequest, 30, 1) = "Y"
            End If
            Mid(holdRequest, 31, 1) = pData.DeleteSource
            ' For example, ItemNumbers {"1", "12"} writes count "0002" and appends "00010012",
            ' giving a 43-character request. If ItemNumbers is Nothing, .Length throws, the Try
            ' stops here, and only the header built so far is sent.
            Mid(holdRequest, 32, 4) = pData.ItemNumbers.Length.ToString.PadLeft(4, "0")
            'Now add the item numbers
            Dim sb As New StringBuilder
            For idx = 0 To UBound(pData.ItemNumbers)
                sb.Append(pData.ItemNumbers(idx).PadLeft(4, "0"))
            Next
            holdRequest = holdRequest & sb.ToString
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateMergeItem
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "07", "01", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Matches command "07" with option "01". Status 03 is success, status 04 and others are
    ''' failures shown to the user, and 01 and 02 keep waiting.
    ''' </summary>
    Private Sub ProcessUpdateMergeItem(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "07" And MH.strOption = "01" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _booNoError = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Merge Item Update")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Merge Item Update")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub


    ''' <summary>
    ''' Writes the 34-character request with the commit flag in column 14 and sends it with command
    ''' "03", option "01". It returns Nothing; the outcome is in _booNoError.
    ''' </summary>
    Private Function UpdateChangeHeader(ValidateMode As Boolean) As String
        UpdateChangeHeader = Nothing
        _booNoError = False

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(34, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
            If Not ValidateMode Then
                Mid(holdRequest, 14, 1) = "Y"
            End If
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateChangeHeader
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "03", "01", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Handles only the "03"/"01" reply, with the same status rules as the other update handlers.
    ''' </summary>
    Private Sub ProcessUpdateChangeHeader(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "03" And MH.strOption = "01" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _booNoError = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub


    ''' <summary>
    ''' Same 34-character request as UpdateChangeHeader, but the commit flag goes in column 16, and
    ''' it is sent with command "04", option "01".
    ''' </summary>
    Private Function UpdateChangeItem(ValidateMode As Boolean) As String
        UpdateChangeItem = Nothing
        _booNoError = False

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(34, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
            If Not ValidateMode Then
                Mid(holdRequest, 16, 1) = "Y"
            End If
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateChangeItem
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "04", "01", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Handles only the "04"/"01" reply. Item changes and description changes share command "04"
    ''' and are told apart by the option.
    ''' </summary>
    Private Sub ProcessUpdateChangeItem(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "04" And MH.strOption = "01" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _booNoError = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub


    ''' <summary>
    ''' Request: a 36-character header with the keys, a commit flag in column 14 and a 2-digit
    ''' record count in columns 35-36, followed by one 140-character block per account change.
    ''' </summary>
    Private Function UpdateAccounts(ValidateMode As Boolean, ByRef holdRecords() As AcctChangeData) As String
        UpdateAccounts = Nothing
        _booNoError = False

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(36, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
            If Not ValidateMode Then
                Mid(holdRequest, 14, 1) = "Y"
            End If
            ' Mid writes only two characters, so a count above 99 keeps just its first two digits;
            ' for example, 100 is written as "10".
            Mid(holdRequest, 35, 2) = holdRecords.Length.ToString.PadLeft(2, "0")
            Dim sb As New StringBuilder
            ' Each block is a line number zero-padded to 4, from-account and to-account padded
            ' right to 60 each, and the amount right-aligned in 16. Three changes therefore give
            ' 36 + 3 × 140 = 456 characters. The padding never trims, so an over-long field shifts
            ' every later column.
            For idx = 0 To UBound(holdRecords)
                With holdRecords(idx)
                    sb.Append(.LineNo.PadLeft(4, "0"))
                    sb.Append(.FromAccount.PadRight(60, " "))
                    sb.Append(.ToAccount.PadRight(60, " "))
                    sb.Append(.EncAmount.PadLeft(16, " "))
                End With
            Next
            holdRequest = holdRequest & sb.ToString
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateAccounts
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "06", "01", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Handles only the "06"/"01" reply, with the same status rules as the other update handlers.
    ''' </summary>
    Private Sub ProcessUpdateAccounts(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "06" And MH.strOption = "01" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _booNoError = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub


    ''' <summary>
    ''' Request: a 37-character header with the keys, a 3-digit item count in columns 14-16 and the
    ''' commit flag in column 17, followed by each item number zero-padded to 4 digits.
    ''' </summary>
    Private Function UpdateDeleteItem(ValidateMode As Boolean, holdItemNum() As String) As String
        UpdateDeleteItem = Nothing
        _booNoError = False

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(37, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
            ' For example, {"5", "17"} writes count "002" and appends "00050017". An item number
            ' longer than four characters is not cut, so it shifts the entries after it.
            Mid(holdRequest, 14, 3) = (UBound(holdItemNum) + 1).ToString.PadLeft(3, "0")
            If Not ValidateMode Then
                Mid(holdRequest, 17, 1) = "Y"
            End If
            Dim alpha As String = ""
            For index = 0 To UBound(holdItemNum)
                alpha = alpha & holdItemNum(index).PadLeft(4, "0")
            Next
            holdRequest = holdRequest + alpha
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateDeleteItem
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "09", "01", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Handles only the "09"/"01" reply; failures are shown under the delete caption.
    ''' </summary>
    Private Sub ProcessUpdateDeleteItem(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "09" And MH.strOption = "01" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _booNoError = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Delete")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Delete")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub


    ''' <summary>
    ''' Sends the 34-character key request with "00" in columns 14-15 under command "04", option
    ''' "02". There is no commit flag.
    ''' </summary>
    Private Function UpdateChangeDesc() As String
        UpdateChangeDesc = Nothing
        _booNoError = False

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(34, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
            Mid(holdRequest, 14, 2) = "00"
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateChangeDesc
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "04", "02", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Handles only the "04"/"02" reply, with the same status rules as the other update handlers.
    ''' </summary>
    Private Sub ProcessUpdateChangeDesc(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "04" And MH.strOption = "02" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _booNoError = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same 34-character request as UpdateChangeItem, with the commit flag in column 16, sent with
    ''' command "05", option "01".
    ''' </summary>
    Private Function UpdateAddItem(ValidateMode As Boolean) As String
        UpdateAddItem = Nothing
        _booNoError = False

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(34, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
            If Not ValidateMode Then
                Mid(holdRequest, 16, 1) = "Y"
            End If
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateAddItem
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "05", "01", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Handles only the "05"/"01" reply, with the same status rules as the other update handlers.
    ''' </summary>
    Private Sub ProcessUpdateAddItem(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "05" And MH.strOption = "01" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _booNoError = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _booNoError = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sends one batch of tagged records, wrapped between a 63-character key prefix and 23 trailing
    ''' spaces. It returns Nothing; the outcome is in _RecordsSent.
    ''' </summary>
    Private Function SendChangeHeaderToServer(ByVal holdRec As String) As String
        SendChangeHeaderToServer = Nothing

        Dim holdRequest As String = ""
        Try
            Dim selValue As String = ""
            selValue = selValue.PadRight(63, " ")
            Mid(selValue, 1, 3) = _District
            Mid(selValue, 4, 4) = _Year
            Mid(selValue, 8, 6) = _PONumber
            ' For example, a batch holding only *RST and XO (9 + 169 = 178 characters) becomes a
            ' 63 + 178 + 23 = 264-character request.
            holdRequest = selValue & holdRec & Space(23)
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _MySocket = _MySocketProxy

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessChangeHeaderToServer
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "12", "01", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Sets _RecordsSent rather than _booNoError, so a batch result does not overwrite the result
    ''' of an earlier validate or update call.
    ''' </summary>
    Private Sub ProcessChangeHeaderToServer(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "12" And MH.strOption = "01" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _RecordsSent = True
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    _RecordsSent = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    _RecordsSent = False
                    Call remDatabaseEventHandles()
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Change Order Update")
                    _IsProcessing = False
                    Exit Sub

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the four keys for all later calls and fetches the order summary into _ChangeInfo. It
    ''' returns _booNoError, which only a status 04 reply sets False, so a timeout still returns
    ''' True with an empty summary.
    ''' </summary>
    Friend Function GetPOCOInfo(ByVal District As String, ByVal Year As String, ByVal PONumber As String, ByVal ReqNumber As String) As Boolean
        _ChangeInfo = Nothing
        _booNoError = True
        _dbError = ""

        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(33, " ")
            Mid(holdRequest, 1, 3) = District
            Mid(holdRequest, 4, 4) = Year
            Mid(holdRequest, 8, 6) = PONumber
        Catch ex As Exception

        End Try
        ' The keys are stored whether or not the request was built, and every other method here
        ' reads them afterwards.
        _District = District
        _PONumber = PONumber
        _ReqNumber = ReqNumber
        _Year = Year
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetPOCOInfo
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = _MySocketProxy

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "02", "01", "00", "Y", holdRequest)
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        GetPOCOInfo = _booNoError

    End Function

    ''' <summary>
    ''' Status 02 delivers the summary row and keeps the wait running. Status 03 ends the request.
    ''' Status 04 records the server text in _dbError and marks failure. Any other status ends
    ''' quietly without an error.
    ''' </summary>
    Private Sub ProcessGetPOCOInfo(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "02" And MH.strOption = "01" Then
            Dim intRecordSize As Integer = MH.strRec_Size
            Dim intNumRecs As Integer = MH.strNum_Recs
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                    Exit Sub
                Case "02"
                    ' Row layout: description 1-30, entered date 31-40, PO date 41-50, total
                    ' 51-64, paid 65-78, payments made 79-82, payments pending 83-86, site 87-90,
                    ' vendor 91-96, vendor name 97-126 and the cancelled flag in column 127.
                    _ChangeInfo.Description = Mid(strInfo, 1, 30)
                    _ChangeInfo.POEnteredDate = Mid(strInfo, 31, 10)
                    _ChangeInfo.PODate = Mid(strInfo, 41, 10)
                    _ChangeInfo.TotalAmt = Mid(strInfo, 51, 14)
                    _ChangeInfo.TotalPaid = Mid(strInfo, 65, 14)
                    _ChangeInfo.PaymentsMade = Mid(strInfo, 79, 4)
                    _ChangeInfo.PaymentsPending = Mid(strInfo, 83, 4)
                    _ChangeInfo.Site = Mid(strInfo, 87, 4)
                    _ChangeInfo.Vendor = Mid(strInfo, 91, 6)
                    _ChangeInfo.VendorDesc = Mid(strInfo, 97, 30)
                    _ChangeInfo.CancelledFlag = Mid(strInfo, 127, 1)
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    Call remDatabaseEventHandles()
                    _IsProcessing = False
                    Exit Sub
                Case "04"
                    Call remDatabaseEventHandles()
                    _booNoError = False
                    _dbError = strInfo
                    _IsProcessing = False
                    Exit Sub
                Case Else
                    Call remDatabaseEventHandles()
                    _IsProcessing = False
                    Exit Sub
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the keys the same way as GetPOCOInfo, then fetches the change history into
    ''' _ChangeHistory. It always returns an empty string, so callers read the result through
    ''' ChangeHistory or HistoryShowsCanceled.
    ''' </summary>
    Friend Function GetPOCOHistory(ByVal District As String, ByVal Year As String, ByVal PONumber As String, ByVal ReqNumber As String) As String
        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(33, " ")
            Mid(holdRequest, 1, 3) = District
            Mid(holdRequest, 4, 4) = Year
            Mid(holdRequest, 8, 6) = PONumber
        Catch ex As Exception

        End Try
        _District = District
        _PONumber = PONumber
        _ReqNumber = ReqNumber
        _Year = Year
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        ' Unlike the update commands, lookups cache every reply record and are handled once on
        ' NotifyReceiveComplete, so all rows are parsed together.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPOCOHistory
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = _MySocketProxy

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "02", "02", "00", "N", holdRequest)
        ' Cleared before sending so that an empty or failed reply does not leave the previous
        ' order's history in place.
        _ChangeHistory = Nothing
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        Return ""

    End Function

    ''' <summary>
    ''' Parses the cached history rows for the "02"/"02" reply and sorts them.
    ''' </summary>
    Private Sub ProcessPOCOHistory(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "02" And MH.strOption = "02" Then
            Call remDatabaseEventHandles()
            Dim records() As String = _SCB.Records
            ' No cached records means nothing to parse, so _ChangeHistory stays Nothing and the
            ' wait ends.
            If records(LBound(records)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            ' The cached records are passed to SplitRecords with the record size from the reply
            ' header, and each resulting entry is parsed as one history row.
            Dim holdRec() As String = SplitRecords(records, MH.strRec_Size)

            Try

                Select Case MH.strStatus
                    Case "03"
                        ' Only status 03 fills the array. Row layout: year 1-4, sequence 5-6,
                        ' change date 7-14, printed date 15-22, number 23-25, type code 26-31,
                        ' type text 32-51, user 52-59, then four 30-character description lines
                        ' from column 60.
                        ReDim _ChangeHistory(UBound(holdRec))
                        Dim arrayIndex As Integer = 0
                        For intCount = 0 To UBound(holdRec)
                            _ChangeHistory(arrayIndex).Year = Mid(holdRec(intCount), 1, 4)
                            _ChangeHistory(arrayIndex).SeqNum = Mid(holdRec(intCount), 5, 2)
                            _ChangeHistory(arrayIndex).ChangeDate = getFormattedDateFromCCYYMMDDString(Mid(holdRec(intCount), 7, 8))
                            _ChangeHistory(arrayIndex).DatePrinted = getFormattedDateFromCCYYMMDDString(Mid(holdRec(intCount), 15, 8))
                            _ChangeHistory(arrayIndex).VECONo = Mid(holdRec(intCount), 23, 3)
                            _ChangeHistory(arrayIndex).TypeCode = Mid(holdRec(intCount), 26, 6)
                            _ChangeHistory(arrayIndex).TypeCodeDesc = Mid(holdRec(intCount), 32, 20)
                            _ChangeHistory(arrayIndex).UserName = Mid(holdRec(intCount), 52, 8)
                            ' Every entry gets exactly four description slots, indexes 0 to 3.
                            ReDim _ChangeHistory(arrayIndex).Description(3)
                            _ChangeHistory(arrayIndex).Description(0) = Mid(holdRec(intCount), 60, 30)
                            _ChangeHistory(arrayIndex).Description(1) = Mid(holdRec(intCount), 90, 30)
                            _ChangeHistory(arrayIndex).Description(2) = Mid(holdRec(intCount), 120, 30)
                            _ChangeHistory(arrayIndex).Description(3) = Mid(holdRec(intCount), 150, 30)
                            arrayIndex += 1
                        Next

                    ' Statuses 04 and 05 fill nothing, so the array stays Nothing.
                    Case "04", "05"
                End Select
            Catch ex As Exception

            End Try
            ' Sorted only when filled; SeqNoComparer decides the order.
            If Not IsNothing(_ChangeHistory) Then
                Dim dc As SeqNoComparer = New SeqNoComparer
                'Sort the array by SeqNum

                Array.Sort(_ChangeHistory, dc)
            End If
            _IsProcessing = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the stored keys rather than taking parameters, so GetPOCOInfo or GetPOCOHistory must
    ''' run first. It always returns an empty string, and the rows go to LogData.
    ''' </summary>
    Friend Function GetPOCOChangeLog() As String
        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(33, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPOCOChangeLog
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = _MySocketProxy

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "02", "03", "00", "N", holdRequest)
        _ChangeLogData = Nothing
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        Return ""

    End Function

    ''' <summary>
    ''' Same flow as ProcessPOCOHistory for the "02"/"03" reply, without sorting.
    ''' </summary>
    Private Sub ProcessPOCOChangeLog(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "02" And MH.strOption = "03" Then
            Call remDatabaseEventHandles()
            Dim records() As String = _SCB.Records
            If records(LBound(records)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            Dim holdRec() As String = SplitRecords(records, MH.strRec_Size)

            Try

                Select Case MH.strStatus
                    Case "03"
                        ReDim _ChangeLogData(UBound(holdRec))
                        Dim arrayIndex As Integer = 0
                        For intCount = 0 To UBound(holdRec)

                            _ChangeLogData(arrayIndex).SeqNum = Mid(holdRec(intCount), 1, 2)
                            _ChangeLogData(arrayIndex).Description = Mid(holdRec(intCount), 3, 20)
                            _ChangeLogData(arrayIndex).FromValue = Mid(holdRec(intCount), 23, 60)
                            _ChangeLogData(arrayIndex).ToValue = Mid(holdRec(intCount), 83, 60)
                            _ChangeLogData(arrayIndex).ItemNumber = Mid(holdRec(intCount), 143, 4)
                            _ChangeLogData(arrayIndex).LineNumber = Mid(holdRec(intCount), 147, 4)
                            _ChangeLogData(arrayIndex).Type = Mid(holdRec(intCount), 151, 6)
                            _ChangeLogData(arrayIndex).UserName = Mid(holdRec(intCount), 157, 16)
                            _ChangeLogData(arrayIndex).FY = Mid(holdRec(intCount), 173, 4)

                            arrayIndex += 1
                        Next

                    Case "04", "05"

                End Select
            Catch ex As Exception

            End Try
            _IsProcessing = False
        End If
    End Sub

    ''' <summary>
    ''' Also reads the stored keys; it returns an empty string, and the rows go to ChangeAccounts.
    ''' </summary>
    Friend Function GetPOCOAccounts() As String
        Dim holdRequest As String = ""
        Try
            holdRequest = holdRequest.PadRight(33, " ")
            Mid(holdRequest, 1, 3) = _District
            Mid(holdRequest, 4, 4) = _Year
            Mid(holdRequest, 8, 6) = _PONumber
        Catch ex As Exception

        End Try
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        _IsProcessing = True

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPOCOAccounts
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket = _MySocketProxy

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "POCO", "GENERAL")
        Dim CommandInfo As New ServerCommandInfo(_MySocket.TaskInfo, "06", "02", "00", "N", holdRequest)
        _ChangeAccounts = Nothing
        With _MySocket
            .CommandInfo = CommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        Return ""

    End Function

    ''' <summary>
    ''' Same flow as ProcessPOCOHistory for the "06"/"02" reply, without sorting.
    ''' </summary>
    Private Sub ProcessPOCOAccounts(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "06" And MH.strOption = "02" Then
            Call remDatabaseEventHandles()
            Dim records() As String = _SCB.Records
            If records(LBound(records)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            Dim holdRec() As String = SplitRecords(records, MH.strRec_Size)

            Try

                Select Case MH.strStatus
                    Case "03"
                        ReDim _ChangeAccounts(UBound(holdRec))
                        Dim arrayIndex As Integer = 0
                        For intCount = 0 To UBound(holdRec)

                            _ChangeAccounts(arrayIndex).LineNo = Mid(holdRec(intCount), 1, 2)
                            _ChangeAccounts(arrayIndex).AccountClass = Mid(holdRec(intCount), 3, 60).Trim
                            _ChangeAccounts(arrayIndex).EncAmount = Mid(holdRec(intCount), 63, 16).Trim
                            _ChangeAccounts(arrayIndex).BalAmount = Mid(holdRec(intCount), 79, 16).Trim
                            ' Only "Y" allows a change. A blank or any other letter forbids it,
                            ' and an error reading the column allows it.
                            Try
                                If Mid(holdRec(intCount), 95, 1).Trim = "Y" Then
                                    _ChangeAccounts(arrayIndex).CanChange = True
                                Else
                                    _ChangeAccounts(arrayIndex).CanChange = False
                                End If
                            Catch ex As Exception
                                _ChangeAccounts(arrayIndex).CanChange = True
                            End Try
                            _ChangeAccounts(arrayIndex).Status = Mid(holdRec(intCount), 96, 30).Trim
                            arrayIndex += 1
                        Next

                    Case "04", "05"

                End Select
            Catch ex As Exception

            End Try
            _IsProcessing = False
        End If
    End Sub

    ''' <summary>
    ''' Fired by _SCB when the server does not answer. It detaches every handler and clears
    ''' _IsProcessing so the waiting loop returns, without touching _booNoError or _RecordsSent,
    ''' which keep the values set before sending.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Call remDatabaseEventHandles()
        _IsProcessing = False
        Try
            Call TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Detaches every handler this class can attach, whichever one is active. Removing a handler
    ''' that is not attached has no effect, and each removal sits in its own Try so one failure does
    ''' not stop the rest.
    ''' </summary>
    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPOCOHistory
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPOCOChangeLog
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessPOCOAccounts
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessGetPOCOInfo
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessChangeHeaderToServer
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateChangeHeader
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateMergeItem
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateChangeItem
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateAccounts
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateDeleteItem
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateChangeDesc
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessUpdateAddItem
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCancelChangeOrder
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessUncancelChangeOrder
        Catch ex As Exception

        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' One account row from ProcessPOCOAccounts; amounts stay as trimmed text.
    ''' </summary>
    Friend Structure AccountData
        Dim LineNo As String
        Dim AccountClass As String
        Dim EncAmount As String
        Dim BalAmount As String
        Dim CanChange As Boolean
        Dim Status As String

    End Structure

    ''' <summary>
    ''' One account change sent by UpdateAccounts. LineNo, FromAccount, ToAccount and EncAmount are
    ''' padded to 4, 60, 60 and 16 characters in the request.
    ''' </summary>
    Public Structure AcctChangeData
        Dim LineNo As String
        Dim FromAccount As String
        Dim ToAccount As String
        Dim EncAmount As String
    End Structure

    ''' <summary>
    ''' One change-log row from ProcessPOCOChangeLog, stored untrimmed.
    ''' </summary>
    Friend Structure ChangeLogData
        Dim SeqNum As String
        Dim Description As String
        Dim FromValue As String
        Dim ToValue As String
        Dim ItemNumber As String
        Dim LineNumber As String
        Dim Type As String
        Dim UserName As String
        Dim FY As String
    End Structure

    ''' <summary>
    ''' One history row from ProcessPOCOHistory. Description always holds four lines once filled.
    ''' </summary>
    Friend Structure HistoryData
        Dim Year As String
        Dim SeqNum As String
        Dim ChangeDate As String
        Dim DatePrinted As String
        Dim VECONo As String
        Dim TypeCode As String
        Dim TypeCodeDesc As String
        Dim UserName As String
        Dim Description() As String
    End Structure

    ''' <summary>
    ''' Merge request input for UpdateMergeItem. Each item number is zero-padded to 4 digits in the
    ''' request, and the count comes from ItemNumbers.Length.
    ''' </summary>
    Public Structure MergeData
        Dim SourceFY As String
        Dim SourcePO As String
        Dim SourceReq As String
        Dim DeleteSource As String
        Dim ItemNumbers() As String

    End Structure

    ''' <summary>
    ''' Order summary from ProcessGetPOCOInfo. Every field stays text, and PaymentsMade and
    ''' PaymentsPending are converted only when the properties read them.
    ''' </summary>
    Friend Structure POCOInformation
        Dim Description As String
        Dim POEnteredDate As String
        Dim PODate As String
        Dim TotalAmt As String
        Dim TotalPaid As String
        Dim PaymentsMade As String
        Dim PaymentsPending As String
        Dim Site As String
        Dim Vendor As String
        Dim VendorDesc As String
        Dim CancelledFlag As String
    End Structure

    ''' <summary>
    ''' Source of the 161-column XO record. District, FY and PONumber come from the stored keys, and
    ''' the four description lines come from the note passed to AddNewXORecord.
    ''' </summary>
    Friend Structure XORecord
        Dim District As String
        Dim FY As String
        Dim PONumber As String
        Dim EffectiveDate As Date
        Dim DescLine1 As String
        Dim DescLine2 As String
        Dim DescLine3 As String
        Dim DescLine4 As String

    End Structure

End Class
