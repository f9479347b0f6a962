' Part of the application-server stand-in: the change-order handlers, every command of module POCO
' (ChangeOrder.vb and the frmChange* forms): the change-order information of a PO 02/01, its history
' 02/02 and change log 02/03; the records of a change 12/01 (sent in chunks before the change
' itself); the changes, each validated (blank commit flag) and then committed: header 03/01, item
' 04/01, item description 04/02, add item 05/01, replace/add accounts 06/01 (with the PO's account
' lines 06/02), merge items 07/01, cancel 08/01, uncancel 08/02, delete items 09/01; the print dates
' of the change orders 12/02 (listed, or reset); and 14/06 (GLPXCM), the description of an attachment.
' See the API at the top of AppServer.vb.
'
' Tables: po_change (one row per change: the history), po_change_log (what each change changed),
' po_payments (payments on the PO's lines; pending ones block changes). A committed change updates
' the PO and its requisition in place: po_header, po_detail and the requisition's tables through
' ReqHandlers.StoreSegments (the same records 05/03 reads), and the accounts' encumbrance.
'
' The key of every request (key33): district 1-3, fiscal year (4 digits) 4-7, PO 8-13.

Imports System.Globalization
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.AppServer

    Public NotInheritable Class ChgHandlers

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ''' <summary>Record sizes of the replies: 02/01, 02/02 (and 12/02), 02/03, 06/02.</summary>
        Public Const InfoRecordSize As Integer = 127
        Public Const HistoryRecordSize As Integer = 179
        Public Const LogRecordSize As Integer = 176
        Public Const AccountRecordSize As Integer = 125

        ''' <summary>Status of the requisition header (PO_REQ_HEADER.Status) of a cancelled PO; ChangeOrder.POIsCancelled reads it.</summary>
        Public Const CancelledStatus As String = "C"
        ''' <summary>Status of a PO account line (PodxAtStat) while its PO is cancelled: C - Closed (frmPOInspect's pay status codes).</summary>
        Public Const CancelledLine As String = "C"
        ''' <summary>Status of a deleted item (PO_REQ_ITEM.Status); the item forms skip it.</summary>
        Public Const DeletedItem As String = "D"

        Private Sub New()
        End Sub

#Region "Helpers"
        Private Shared Function Same(ByVal a As String, ByVal b As String) As Boolean
            Return MainHandlers.Same(a, b)
        End Function

        Private Shared Function Amount(ByVal value As Decimal) As String
            Return value.ToString("0.00", Inv)
        End Function

        Private Shared Function Today8() As String
            Return POHandlers.AppDate(TELTANORNetBase.TELTANORClass.UserDiNo).ToString("yyyyMMdd", Inv)
        End Function

        Private Shared Function ParseDate(ByVal yyyymmdd As String) As Date?
            Dim d As Date
            If Date.TryParseExact(If(yyyymmdd, "").Trim, "yyyyMMdd", Inv, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function

        ''' <summary>The PO a request is about: district 1-3, four-digit fiscal year 4-7, PO 8-13 (key33).</summary>
        Public Class POKey
            Public District As String
            Public Year As String
            Public FY As String
            Public PONo As String

            Public Sub New(ByVal district As String, ByVal fy As String, ByVal poNo As String)
                Me.District = Fixed.Zero(district, 2)
                Me.Year = MainHandlers.Year2(fy)
                Me.FY = If(fy.Trim.Length = 4, fy.Trim, "20" & Me.Year)
                Me.PONo = Fixed.Zero(poNo, 6)
            End Sub

            Public Shared Function Of33(ByVal req As ServerRequest) As POKey
                Return New POKey(req.Crit(1, 3), req.Crit(4, 4), req.Crit(8, 6))
            End Function

            Public Function Matches(ByVal row As StoreRow) As Boolean
                Return Same(row("District"), District) AndAlso Same(row("Year"), Year) AndAlso Same(row("PoNo"), PONo)
            End Function

            Public Overrides Function ToString() As String
                Return District & Year & PONo
            End Function
        End Class

        Private Shared Function PORow(ByVal k As POKey) As StoreRow
            Return POHandlers.POHeaderRow(k.District, k.Year, k.PONo)
        End Function

        Private Shared Function Lines(ByVal k As POKey) As List(Of StoreRow)
            Return POHandlers.PODetailRows(k.District, k.Year, k.PONo)
        End Function

        ''' <summary>The requisition of a PO (po_header.PohxReqNo, in the PO's year), or Nothing when it has none.</summary>
        Private Shared Function ReqKeyOf(ByVal k As POKey, ByVal po As StoreRow) As ReqHandlers.ReqKey
            If po Is Nothing OrElse ReqHandlers.IsZero(po("PohxReqNo")) Then Return Nothing
            Return New ReqHandlers.ReqKey(k.District, k.Year, po("PohxReqNo"))
        End Function

        Private Shared Function ReqRow(ByVal rk As ReqHandlers.ReqKey) As StoreRow
            If rk Is Nothing Then Return Nothing
            Return ReqHandlers.HeaderRow(rk)
        End Function

        Private Shared Function IsCancelled(ByVal rq As StoreRow) As Boolean
            Return rq IsNot Nothing AndAlso rq("Status").Trim.ToUpper = CancelledStatus
        End Function

        ''' <summary>The payments on the PO (po_payments: Status P = paid, W = waiting to be paid).</summary>
        Private Shared Function Payments(ByVal k As POKey) As List(Of StoreRow)
            Return DataStore.FindAll("po_payments", Function(x) k.Matches(x))
        End Function

        Private Shared Function PaidOnLine(ByVal k As POKey, ByVal line As String) As Decimal
            Return Payments(k).Where(Function(x) x("Status").Trim.ToUpper = "P" AndAlso Same(If(x("LineNo").Trim = "", "1", x("LineNo")), line)).Sum(Function(x) x.Dec("Amount"))
        End Function

        ''' <summary>Adds the amount to what POs encumber on the account (account.Encumbered).</summary>
        Private Shared Sub Encumber(ByVal k As POKey, ByVal account As String, ByVal delta As Decimal)
            If delta = 0D OrElse If(account, "").Trim = "" Then Return
            DataStore.Update("account", Function(x) Same(x("District"), k.District) AndAlso Same(x("Year"), k.Year) AndAlso x("Account").Trim = account.Trim,
                             Sub(x) x("Encumbered") = Amount(x.Dec("Encumbered") + delta))
        End Sub

        ''' <summary>What each account is encumbered with by the PO's open lines.</summary>
        Private Shared Function LineAmounts(ByVal k As POKey) As Dictionary(Of String, Decimal)
            Dim sums As New Dictionary(Of String, Decimal)
            For Each l As StoreRow In Lines(k)
                If l("PodxAtStat").Trim.ToUpper = CancelledLine Then Continue For
                Dim a As String = l("PodxAtAcctclass").Trim
                If Not sums.ContainsKey(a) Then sums(a) = 0D
                sums(a) += l.Dec("PodxAtAmt")
            Next
            Return sums
        End Function

        ''' <summary>Moves the accounts' encumbrance from what the lines held before to what they hold now.</summary>
        Private Shared Sub Reencumber(ByVal k As POKey, ByVal before As Dictionary(Of String, Decimal))
            Dim after As Dictionary(Of String, Decimal) = LineAmounts(k)
            For Each a As String In before.Keys.Union(after.Keys).ToList
                Dim b As Decimal = If(before.ContainsKey(a), before(a), 0D)
                Dim n As Decimal = If(after.ContainsKey(a), after(a), 0D)
                Encumber(k, a, n - b)
            Next
        End Sub

        Private Shared Function POTotal(ByVal k As POKey) As Decimal
            Return Lines(k).Sum(Function(x) x.Dec("PodxAtAmt"))
        End Function

        Private Shared Sub Audit(ByVal po As StoreRow, ByVal userName As String)
            po("PohxAuditId") = userName
            po("PohxAuditDate") = Today8()
            po("PohxAuditTime") = Fixed.AuditTime(Now)
            DataStore.Save("po_header")
        End Sub

        ''' <summary>The text of a record value as the change log shows it.</summary>
        Private Shared Function ValueText(ByVal value As Object) As String
            If value Is Nothing Then Return ""
            If TypeOf value Is Date Then
                Dim d As Date = CDate(value)
                If d <= TELTANORSystem.Databases.RecordLayout.ZeroDate OrElse d = Date.MinValue Then Return ""
                Return d.ToString("MM/dd/yyyy", Inv)
            End If
            If TypeOf value Is Decimal OrElse TypeOf value Is Double OrElse TypeOf value Is Single Then
                Return Convert.ToDecimal(value).ToString("0.00##", Inv)
            End If
            Return Convert.ToString(value, Inv).Trim
        End Function
#End Region

#Region "Staged records (12/01)"
        ''' <summary>The records of a change sent so far (12/01): the XO record and the other segments.</summary>
        Private Class ChangeStage
            Public XO As String = ""
            Public ReadOnly Segments As New List(Of KeyValuePair(Of String, String))
            Public DataType As String = "QDBI"

            Public Function All(ByVal tag As String) As List(Of String)
                Return Segments.Where(Function(s) s.Key = tag).Select(Function(s) s.Value).ToList
            End Function

            Public Function Has(ByVal tag As String) As Boolean
                Return Segments.Any(Function(s) s.Key = tag)
            End Function

            ''' <summary>Effective date of the change (XO 14-21), or Nothing.</summary>
            Public ReadOnly Property EffectiveDate As Date?
                Get
                    Return ParseDate(Mid(XO, 14, 8))
                End Get
            End Property

            ''' <summary>The four note lines of the change (XO 22-141).</summary>
            Public Function Note(ByVal n As Integer) As String
                Return Mid(XO, 22 + 30 * n, 30).TrimEnd
            End Function
        End Class

        Private Shared ReadOnly _Stages As New Dictionary(Of String, ChangeStage)

        Private Shared Function StageOf(ByVal k As POKey) As ChangeStage
            Dim s As ChangeStage = Nothing
            If _Stages.TryGetValue(k.ToString, s) Then Return s
            Return Nothing
        End Function

        ''' <summary>
        ''' 12/01: a chunk of the records of a change. Criteria: key (63, key33 in 1-13), the chunk,
        ''' 23 blanks. A chunk is a run of segments TAG(4) size(4) record; "*RST" begins a new
        ''' change, "XO  " is its 161-character XO record (effective date 14-21, note lines 22-141),
        ''' the others (MD, GLPL, GD, MISC, RQE, POH, POD, XDXP, XDX, DLX, IDX) the records as the
        ''' change left them. Reply: 01, 03; 04 when the PO is not stored.
        ''' </summary>
        <ServerCommand("POCO", "12", "01")>
        Public Shared Sub StageRecords(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            If PORow(k) Is Nothing Then
                reply.SendError("Error: Purchase Order " & k.PONo & " not found")
                Return
            End If
            Dim stage As ChangeStage = StageOf(k)
            For Each s As KeyValuePair(Of String, String) In ReqHandlers.ParseSegments(If(req.Criteria.Length > 63, req.Criteria.Substring(63), ""))
                If s.Key = "*RST" OrElse stage Is Nothing Then
                    stage = New ChangeStage With {.DataType = req.DataType}
                    _Stages(k.ToString) = stage
                    If s.Key = "*RST" Then Continue For
                End If
                If s.Key = "XO" Then
                    stage.XO = s.Value
                Else
                    stage.Segments.Add(s)
                End If
            Next
            reply.Start()
            reply.Done()
        End Sub
#End Region

#Region "History and change log (02/01-02/03, 12/02)"
        ''' <summary>One line of the change log of a change.</summary>
        Private Class LogEntry
            Public Description As String = ""
            Public FromValue As String = ""
            Public ToValue As String = ""
            Public ItemNo As String = "0000"
            Public LineNo As String = "0000"
            Public Type As String = ""

            Public Sub New(ByVal type As String, ByVal description As String, ByVal fromValue As String, ByVal toValue As String,
                           Optional ByVal itemNo As String = "0", Optional ByVal lineNo As String = "0")
                Me.Type = type
                Me.Description = description
                Me.FromValue = If(fromValue, "")
                Me.ToValue = If(toValue, "")
                Me.ItemNo = Fixed.Zero(itemNo, 4)
                Me.LineNo = Fixed.Zero(lineNo, 4)
            End Sub
        End Class

        Private Shared Function History(ByVal k As POKey) As List(Of StoreRow)
            Return DataStore.FindAll("po_change", Function(x) k.Matches(x)).OrderBy(Function(x) x("FY").Trim).ThenBy(Function(x) x.Int("Seq")).ToList
        End Function

        ''' <summary>The 179-character history record: FY 1-4, seq 5-6, change date 7-14, printed 15-22, VE CO 23-25, type 26-31, its text 32-51, user 52-59, 4 x 30 note.</summary>
        Private Shared Function HistoryRecord(ByVal h As StoreRow) As String
            Return Fixed.Left(h("FY").Trim, 4) & Fixed.Zero(h("Seq"), 2) & Fixed.Left(h("ChangeDate").Trim, 8) & Fixed.Left(h("DatePrinted").Trim, 8) &
                   Fixed.Left(h("VeCoNo").Trim, 3) & Fixed.Left(h("TypeCode").Trim, 6) & Fixed.Left(h("TypeDesc"), 20) & Fixed.Left(h("UserName").Trim, 8) &
                   Fixed.Left(h("Desc1"), 30) & Fixed.Left(h("Desc2"), 30) & Fixed.Left(h("Desc3"), 30) & Fixed.Left(h("Desc4"), 30)
        End Function

        ''' <summary>
        ''' Stores a committed change: its history row (the next sequence of the PO, the XO's date
        ''' and note), its log lines, the change order number on the requisition, the PO's audit;
        ''' and drops the staged records. Returns the sequence.
        ''' </summary>
        Private Shared Function RecordChange(ByVal k As POKey, ByVal stage As ChangeStage, ByVal typeCode As String, ByVal typeDesc As String,
                                             ByVal userName As String, ByVal logs As List(Of LogEntry)) As String
            Dim seq As Integer = History(k).Select(Function(x) x.Int("Seq")).DefaultIfEmpty(0).Max + 1
            Dim fy As String = If(stage IsNot Nothing AndAlso Mid(stage.XO, 4, 4).Trim.Length = 4, Mid(stage.XO, 4, 4), k.FY)
            Dim h As StoreRow = DataStore.NewRow("po_change")
            h("District") = k.District
            h("Year") = k.Year
            h("PoNo") = k.PONo
            h("FY") = fy
            h("Seq") = Fixed.Zero(seq, 2)
            h("ChangeDate") = If(stage IsNot Nothing AndAlso stage.EffectiveDate.HasValue, stage.EffectiveDate.Value.ToString("yyyyMMdd", Inv), Today8())
            h("DatePrinted") = ""
            h("VeCoNo") = ""
            h("TypeCode") = typeCode
            h("TypeDesc") = typeDesc
            h("UserName") = userName
            For n As Integer = 0 To 3
                h("Desc" & (n + 1).ToString) = If(stage Is Nothing, "", stage.Note(n))
            Next
            h("EnteredDate") = Today8()
            DataStore.Add("po_change", h)

            For Each e As LogEntry In logs
                Dim r As StoreRow = DataStore.NewRow("po_change_log")
                r("District") = k.District
                r("Year") = k.Year
                r("PoNo") = k.PONo
                r("FY") = fy
                r("Seq") = h("Seq")
                r("Description") = e.Description
                r("FromValue") = Fixed.Left(e.FromValue, 60).TrimEnd
                r("ToValue") = Fixed.Left(e.ToValue, 60).TrimEnd
                r("ItemNo") = e.ItemNo
                r("LineNo") = e.LineNo
                r("Type") = e.Type
                r("UserName") = userName
                DataStore.Rows("po_change_log").Add(r)
            Next
            DataStore.Save("po_change_log")

            Dim po As StoreRow = PORow(k)
            Dim rk As ReqHandlers.ReqKey = ReqKeyOf(k, po)
            If rk IsNot Nothing Then
                DataStore.Update("po_req_header", Function(x) rk.Matches(x, "RefDist", "PrRefYear", "PrNo"),
                                 Sub(x)
                                     x("CoNo") = h("Seq")
                                     x("DateChged") = Today8()
                                     x("AuditTime") = Fixed.AuditTime(Now)
                                 End Sub)
            End If
            If po IsNot Nothing Then Audit(po, userName)
            _Stages.Remove(k.ToString)
            Return h("Seq")
        End Function

        ''' <summary>
        ''' 02/01: the change-order information of a PO. Criteria: key33. Reply: one 127-character
        ''' record: description 1-30, entered 31-40, PO date 41-50 (MM/dd/yyyy), total 51-64, paid
        ''' 65-78, payments made 79-82, payments pending 83-86, site 87-90, vendor 91-96, its name
        ''' 97-126, cancelled (Y/N) 127; 04 when the PO is not stored.
        ''' </summary>
        <ServerCommand("POCO", "02", "01")>
        Public Shared Sub GetInfo(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            Dim po As StoreRow = PORow(k)
            If po Is Nothing Then
                reply.SendError("Error: Purchase Order " & k.PONo & " not found in district " & k.District & " fiscal year " & k.FY)
                Return
            End If
            Dim rq As StoreRow = ReqRow(ReqKeyOf(k, po))
            Dim vendor As StoreRow = ReqHandlers.VendorRow(k.District, po("PohxVeNo"))
            Dim pays As List(Of StoreRow) = Payments(k)
            Dim paid As List(Of StoreRow) = pays.Where(Function(x) x("Status").Trim.ToUpper = "P").ToList
            Dim pending As Integer = pays.Where(Function(x) x("Status").Trim.ToUpper = "W").Count
            Dim record As String = Fixed.Left(po("PohxDesc"), 30) & Fixed.Left(MainHandlers.ShowDate(po("PohxDateEnt")), 10) &
                                   Fixed.Left(MainHandlers.ShowDate(po("PohxDate")), 10) & Fixed.Right(POTotal(k).ToString("#,##0.00", Inv), 14) &
                                   Fixed.Right(paid.Sum(Function(x) x.Dec("Amount")).ToString("#,##0.00", Inv), 14) &
                                   Fixed.Right(paid.Count.ToString, 4) & Fixed.Right(pending.ToString, 4) &
                                   Fixed.Left(If(rq Is Nothing, "", rq("Site").Trim), 4) & Fixed.Zero(po("PohxVeNo"), 6) &
                                   Fixed.Left(If(vendor Is Nothing, "", vendor("Name")), 30) & If(IsCancelled(rq), "Y", "N")
            reply.SendRecords({record}, InfoRecordSize)
        End Sub

        ''' <summary>02/02: the history of a PO's changes. Criteria: key33. Reply: 179-character records (HistoryRecord), by fiscal year and sequence.</summary>
        <ServerCommand("POCO", "02", "02")>
        Public Shared Sub GetHistory(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            reply.SendRecords(History(k).Select(Function(h) HistoryRecord(h)).ToList, HistoryRecordSize)
        End Sub

        ''' <summary>
        ''' 02/03: the change log of a PO. Criteria: key33. Reply: 176-character records: seq 1-2,
        ''' what 3-22, from 23-82, to 83-142, item 143-146, line 147-150, type 151-156, user
        ''' 157-172, fiscal year of the change 173-176.
        ''' </summary>
        <ServerCommand("POCO", "02", "03")>
        Public Shared Sub GetChangeLog(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("po_change_log", Function(x) k.Matches(x))
                records.Add(Fixed.Zero(r("Seq"), 2) & Fixed.Left(r("Description"), 20) & Fixed.Left(r("FromValue"), 60) & Fixed.Left(r("ToValue"), 60) &
                            Fixed.Zero(r("ItemNo"), 4) & Fixed.Zero(r("LineNo"), 4) & Fixed.Left(r("Type"), 6) & Fixed.Left(r("UserName").Trim, 16) &
                            Fixed.Left(r("FY").Trim, 4))
            Next
            reply.SendRecords(records, LogRecordSize)
        End Sub

        ''' <summary>
        ''' 12/02: the printed change orders of a PO, or their print dates reset (so they print
        ''' again). Criteria: key33, "Y" at 14, "Y" at 15 to reset. Reply: the printed changes as
        ''' 179-character history records, 03; the reset answers 01, 03. 04 "Error: No previously
        ''' printed PO Change Orders found to reset for PO ..." when none is printed.
        ''' </summary>
        <ServerCommand("POCO", "12", "02")>
        Public Shared Sub ResetPrintDates(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            Dim printed As List(Of StoreRow) = History(k).Where(Function(x) x("DatePrinted").Trim <> "").ToList
            If printed.Count = 0 Then
                reply.SendError("Error: No previously printed PO Change Orders found to reset for PO " & k.PONo)
                Return
            End If
            If req.Crit(15, 1).ToUpper <> "Y" Then
                reply.SendRecords(printed.Select(Function(h) HistoryRecord(h)).ToList, HistoryRecordSize)
                Return
            End If
            For Each h As StoreRow In printed
                h("DatePrinted") = ""
            Next
            DataStore.Save("po_change")
            reply.Start()
            reply.Done()
        End Sub
#End Region

#Region "Checks every change makes"
        ''' <summary>
        ''' Why the PO may not take the change ("" when it may): the records of the change must have
        ''' been sent (12/01) with an effective date in the PO's fiscal year and not before its last
        ''' change; the PO must not be cancelled (unless the change is the uncancel) nor have
        ''' payments waiting.
        ''' </summary>
        Private Shared Function ChangeError(ByVal k As POKey, ByVal po As StoreRow, ByVal rq As StoreRow, ByVal stage As ChangeStage,
                                            Optional ByVal uncancel As Boolean = False) As String
            If po Is Nothing Then Return "Error: Purchase Order " & k.PONo & " not found"
            If stage Is Nothing OrElse stage.XO.Trim = "" Then Return "Error: The change order record was not sent for PO " & k.PONo
            Dim eff As Date? = stage.EffectiveDate
            If Not eff.HasValue Then Return "Error: The change order has no valid effective date"
            Dim fy As StoreRow = DataStore.Find("fiscal_years", Function(x) Same(x("District"), k.District) AndAlso Same(x("Year"), k.Year))
            If fy IsNot Nothing Then
                Dim b As Date? = ParseDate(fy("BeginDate")), e As Date? = ParseDate(fy("EndDate"))
                If b.HasValue AndAlso e.HasValue AndAlso (eff.Value < b.Value OrElse eff.Value > e.Value) Then
                    Return "Error: The effective date " & eff.Value.ToString("MM/dd/yyyy", Inv) & " is not in fiscal year " & k.FY
                End If
            End If
            Dim last As Date? = History(k).Select(Function(x) ParseDate(x("ChangeDate"))).Where(Function(d) d.HasValue).Select(Function(d) d.Value).
                                    DefaultIfEmpty(Date.MinValue).Max
            If last.Value > Date.MinValue AndAlso eff.Value < last.Value Then
                Return "Error: The effective date cannot be before the last change (" & last.Value.ToString("MM/dd/yyyy", Inv) & ")"
            End If
            If uncancel Then
                If Not IsCancelled(rq) Then Return "Error: PO " & k.PONo & " is not cancelled"
            ElseIf IsCancelled(rq) Then
                Return "Error: PO " & k.PONo & " is cancelled"
            End If
            If Payments(k).Any(Function(x) x("Status").Trim.ToUpper = "W") Then Return "Error: PO " & k.PONo & " has pending payments and cannot be changed"
            Return ""
        End Function

        ''' <summary>Answers a validate or commit: the error (04), or 01, 03.</summary>
        Private Shared Sub Answer(ByVal reply As ServerReply, ByVal errorText As String)
            If errorText <> "" Then
                reply.SendError(errorText)
            Else
                reply.Start()
                reply.Done()
            End If
        End Sub
#End Region

#Region "Requisition records of a change"
        ''' <summary>
        ''' The segments of the PO's requisition as the change leaves it: the stored ones (05/03's
        ''' RequisitionSegments), each kind the change sent replaced by the sent ones.
        ''' </summary>
        Private Shared Function ChangedSegments(ByVal rk As ReqHandlers.ReqKey, ByVal stage As ChangeStage) As List(Of KeyValuePair(Of String, String))
            Dim sent As New HashSet(Of String)(stage.Segments.Select(Function(s) s.Key))
            Dim list As List(Of KeyValuePair(Of String, String)) = ReqHandlers.ParseSegments(ReqHandlers.RequisitionSegments(rk, stage.DataType)).
                                                                    Where(Function(s) Not sent.Contains(s.Key) AndAlso s.Key <> "ACTM").ToList
            list.AddRange(stage.Segments)
            Return list
        End Function

        ''' <summary>The requisition's items as stored, by line number.</summary>
        Private Shared Function StoredItems(ByVal rk As ReqHandlers.ReqKey) As Dictionary(Of Integer, PO_REQ_ITEM)
            Dim items As New Dictionary(Of Integer, PO_REQ_ITEM)
            For Each r As StoreRow In DataStore.FindAll("po_req_item", Function(x) rk.Matches(x, "RefDist", "RefYear", "PrNo"))
                items(r.Int("LineNo")) = ReqHandlers.RowToRecord(Of PO_REQ_ITEM)(r)
            Next
            Return items
        End Function

        ''' <summary>The description lines of the requisition's items as stored: line number, then the lines by sequence.</summary>
        Private Shared Function StoredDescriptions(ByVal rk As ReqHandlers.ReqKey) As Dictionary(Of Integer, List(Of String))
            Dim d As New Dictionary(Of Integer, List(Of String))
            For Each r As StoreRow In DataStore.FindAll("po_req_desc", Function(x) rk.Matches(x, "RefDist", "RefYear", "PrNo")).OrderBy(Function(x) x.Int("Seq"))
                If Not d.ContainsKey(r.Int("LineNo")) Then d(r.Int("LineNo")) = New List(Of String)
                d(r.Int("LineNo")).Add(r("Desc").TrimEnd)
            Next
            Return d
        End Function

        Private Shared Function SentDescriptions(ByVal stage As ChangeStage) As Dictionary(Of Integer, List(Of String))
            Dim d As New Dictionary(Of Integer, List(Of String))
            Dim recs As List(Of PO_REQ_DESC) = stage.All("IDX").Select(Function(s) New PO_REQ_DESC("Initialize").FromString(s, stage.DataType)).ToList
            For Each r As PO_REQ_DESC In recs.OrderBy(Function(x) CInt(Val(x.Seq)))
                Dim line As Integer = CInt(Val(r.LineNo))
                If Not d.ContainsKey(line) Then d(line) = New List(Of String)
                d(line).Add(r.Desc.TrimEnd)
            Next
            Return d
        End Function

        ''' <summary>The item fields the change log follows: log type, what, the value.</summary>
        Private Shared ReadOnly ItemFields As New List(Of Tuple(Of String, String, Func(Of PO_REQ_ITEM, String))) From {
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$PRINT", "Print", Function(i) i.Kind.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$ACSPL", "Account Split", Function(i) i.AcctSplit.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$QTY  ", "Quantity", Function(i) i.Quantity.ToString("0.####", Inv)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$UISS ", "Unit of Issue", Function(i) i.UnitIssue.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$PRICE", "Unit Cost", Function(i) i.Price.ToString("0.00##", Inv)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$SUBJT", "Subject to Tax", Function(i) i.SubjTax.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$SKNO ", "Stock Number", Function(i) If(ReqHandlers.IsZero(i.SkNo), "", i.SkNo.Trim)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$FAFLG", "Fixed Asset", Function(i) i.Asset.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$DISCF", "Discount Type", Function(i) i.DiscountFlag.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$DISCP", "Discount Percent", Function(i) i.DiscountPct.ToString("0.0##", Inv)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ITEM, String))("$DISCA", "Discount Amount", Function(i) i.DiscountAmt.ToString("0.00", Inv))}

        ''' <summary>Log lines of an item that comes or goes whole: each field's value and its description lines (as From when it goes, To when it comes).</summary>
        Private Shared Function WholeItemLog(ByVal item As PO_REQ_ITEM, ByVal desc As List(Of String), ByVal goes As Boolean, ByVal line As Integer,
                                             Optional ByVal note As String = "") As List(Of LogEntry)
            Dim logs As New List(Of LogEntry)
            For Each f In ItemFields
                Dim v As String = f.Item3(item)
                If f.Item1 = "$PRINT" AndAlso note <> "" Then
                    logs.Add(New LogEntry(f.Item1, f.Item2, note, v, line.ToString))
                    Continue For
                End If
                If v = "" OrElse (f.Item1.StartsWith("$DISC") AndAlso (v.Trim("0"c, "."c) = "")) Then Continue For
                logs.Add(New LogEntry(f.Item1, f.Item2, If(goes, v, ""), If(goes, "", v), line.ToString))
            Next
            If desc IsNot Nothing Then
                For Each d As String In desc.Where(Function(x) x.Trim <> "")
                    logs.Add(New LogEntry("$IDESC", "Description", If(goes, d, ""), If(goes, "", d), line.ToString))
                Next
            End If
            Return logs
        End Function

        ''' <summary>
        ''' What a change of items (04/01, 04/02, 05/01) changes: the log lines of the fields and
        ''' description lines that differ from the stored ones, an added item whole; and the
        ''' error that stops it ("" when none): a quantity not above zero or a negative price.
        ''' </summary>
        Private Shared Function ItemChanges(ByVal rk As ReqHandlers.ReqKey, ByVal stage As ChangeStage, ByRef added As Integer, ByRef errorText As String) As List(Of LogEntry)
            Dim logs As New List(Of LogEntry)
            added = 0
            errorText = ""
            Dim oldItems As Dictionary(Of Integer, PO_REQ_ITEM) = StoredItems(rk)
            Dim oldDesc As Dictionary(Of Integer, List(Of String)) = StoredDescriptions(rk)
            Dim newDesc As Dictionary(Of Integer, List(Of String)) = SentDescriptions(stage)
            For Each s As String In stage.All("DLX")
                Dim n As PO_REQ_ITEM = New PO_REQ_ITEM("Initialize").FromString(s, stage.DataType)
                Dim line As Integer = CInt(Val(n.LineNo))
                If n.Status.Trim.ToUpper = DeletedItem Then Continue For
                If n.Quantity <= 0 Then
                    errorText = "Error: Item " & Fixed.Zero(line, 4) & ": the quantity must be greater than zero"
                    Return logs
                End If
                If n.Price < 0 Then
                    errorText = "Error: Item " & Fixed.Zero(line, 4) & ": the unit cost cannot be negative"
                    Return logs
                End If
                Dim nd As List(Of String) = If(newDesc.ContainsKey(line), newDesc(line), New List(Of String))
                If Not oldItems.ContainsKey(line) Then
                    added += 1
                    logs.AddRange(WholeItemLog(n, nd, False, line))
                    Continue For
                End If
                Dim o As PO_REQ_ITEM = oldItems(line)
                For Each f In ItemFields
                    Dim a As String = f.Item3(o), b As String = f.Item3(n)
                    If a <> b Then logs.Add(New LogEntry(f.Item1, f.Item2, a, b, line.ToString))
                Next
                If stage.Has("IDX") Then
                    Dim od As List(Of String) = If(oldDesc.ContainsKey(line), oldDesc(line), New List(Of String))
                    For i As Integer = 0 To Math.Max(od.Count, nd.Count) - 1
                        Dim a As String = If(i < od.Count, od(i), ""), b As String = If(i < nd.Count, nd(i), "")
                        If a.TrimEnd <> b.TrimEnd Then logs.Add(New LogEntry("$IDESC", "Description", a, b, line.ToString))
                    Next
                End If
            Next
            Return logs
        End Function

        ''' <summary>Stores the changed requisition and PO (ReqHandlers.StoreSegments), moves the encumbrance, and logs a changed PO total.</summary>
        Private Shared Sub StoreChange(ByVal k As POKey, ByVal rk As ReqHandlers.ReqKey, ByVal stage As ChangeStage, ByVal logs As List(Of LogEntry))
            Dim before As Dictionary(Of String, Decimal) = LineAmounts(k)
            Dim totalBefore As Decimal = POTotal(k)
            Dim po As StoreRow = PORow(k)
            Dim keep As New Dictionary(Of String, String)
            For Each c As String In {"PohxDate", "PohxDateEnt", "PohxDatePaid", "PohxApprovedFlag", "PohxEcommerceFlag"}
                keep(c) = po(c)
            Next
            ReqHandlers.StoreSegments(rk, ChangedSegments(rk, stage), stage.DataType)
            po = PORow(k)
            If po IsNot Nothing Then
                For Each c As String In keep.Keys
                    po(c) = keep(c)
                Next
                DataStore.Save("po_header")
            End If
            Reencumber(k, before)
            Dim totalAfter As Decimal = POTotal(k)
            If totalAfter <> totalBefore Then logs.Add(New LogEntry("$TOTAL", "PO Amount", Amount(totalBefore), Amount(totalAfter)))
        End Sub
#End Region

#Region "Header (03/01)"
        ''' <summary>The requisition header fields the change log follows.</summary>
        Private Shared ReadOnly HeaderFields As New List(Of Tuple(Of String, String, Func(Of PO_REQ_HEADER, String))) From {
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$DESC ", "Description", Function(h) h.BoardDesc.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$REQST", "Submitted By", Function(h) h.Requestor.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$DELDT", "Delivery Date", Function(h) ValueText(h.RequiredDeliveryDate)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$VENDR", "Vendor", Function(h) h.RemoteVeNo.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$VADDR", "Vendor Address", Function(h) h.RemoteVeAddrNo.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$RMTDT", "Date", Function(h) ValueText(h.RemoteDate)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$BUYER", "Buyer", Function(h) h.BuyerCode.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$SHIP ", "Ship To", Function(h) h.ShipAddress.ToString(Inv)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$POTYP", "PO Type", Function(h) h.PoType.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$COMM ", "Commodity", Function(h) h.CommodityCode.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$CONF ", "Confirming Message", Function(h) h.ConfMsg.ToString(Inv)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$CTLNO", "Control Number", Function(h) h.ControlNo.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$TAX  ", "Tax Percent", Function(h) ValueText(h.TaxPct)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$DISC ", "Discount Percent", Function(h) ValueText(h.DiscountPct)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$SITE ", "Site", Function(h) h.Site.ToString(Inv)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_HEADER, String))("$WHSE ", "Warehouse", Function(h) h.WarehouseNo.Trim)}

        Private Shared ReadOnly AddtlFields As New List(Of Tuple(Of String, String, Func(Of PO_REQ_ADDTL, String))) From {
            Tuple.Create(Of String, String, Func(Of PO_REQ_ADDTL, String))("$TERMS", "Terms", Function(a) a.GlplTerms.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ADDTL, String))("$FOB  ", "FOB", Function(a) a.GlplFob.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ADDTL, String))("$GROUP", "Routing Group", Function(a) a.GlplGroup.Trim),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ADDTL, String))("$MSCDT", "Misc Date", Function(a) ValueText(a.GlplMiscDate)),
            Tuple.Create(Of String, String, Func(Of PO_REQ_ADDTL, String))("$MISC ", "Misc", Function(a) a.GlplMisc.Trim)}

        ''' <summary>
        ''' 03/01: the header of the PO and its requisition (MD, GLPL, GD, MISC, POH, POD sent in
        ''' 12/01). Criteria: key33 and "Y" at 14 to commit (blank: validate only). Checks besides
        ''' ChangeError: a new vendor must be stored and in use, a new PO type stored. Reply: 01,
        ''' 03 or 04 with the reason.
        ''' </summary>
        <ServerCommand("POCO", "03", "01")>
        Public Shared Sub ChangeHeader(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            Dim po As StoreRow = PORow(k)
            Dim rk As ReqHandlers.ReqKey = ReqKeyOf(k, po)
            Dim rq As StoreRow = ReqRow(rk)
            Dim stage As ChangeStage = StageOf(k)
            Dim err As String = ChangeError(k, po, rq, stage)
            If err = "" AndAlso rq Is Nothing Then err = "Error: PO " & k.PONo & " has no requisition; its header cannot be changed"
            If err = "" AndAlso Not stage.Has("MD") Then err = "Error: The header record was not sent for PO " & k.PONo
            If err <> "" Then
                Answer(reply, err)
                Return
            End If

            Dim oldH As PO_REQ_HEADER = ReqHandlers.RowToRecord(Of PO_REQ_HEADER)(rq)
            Dim newH As PO_REQ_HEADER = New PO_REQ_HEADER("Initialize").FromString(stage.All("MD")(0), stage.DataType)
            Dim logs As New List(Of LogEntry)
            For Each f In HeaderFields
                Dim a As String = f.Item3(oldH), b As String = f.Item3(newH)
                If Not Same(a, b) Then logs.Add(New LogEntry(f.Item1, f.Item2, a, b))
            Next
            If stage.Has("GLPL") Then
                Dim ar As StoreRow = DataStore.Find("po_req_addtl", Function(x) rk.Matches(x, "RefDist", "GlplRefYear", "GlplNo"))
                Dim oldA As PO_REQ_ADDTL = If(ar Is Nothing, New PO_REQ_ADDTL("Initialize"), ReqHandlers.RowToRecord(Of PO_REQ_ADDTL)(ar))
                Dim newA As PO_REQ_ADDTL = New PO_REQ_ADDTL("Initialize").FromString(stage.All("GLPL")(0), stage.DataType)
                For Each f In AddtlFields
                    Dim a As String = f.Item3(oldA), b As String = f.Item3(newA)
                    If a <> b Then logs.Add(New LogEntry(f.Item1, f.Item2, a, b))
                Next
            End If
            If stage.Has("GD") Then
                Dim oldM As String = String.Join(" ", DataStore.FindAll("po_req_msg", Function(x) rk.Matches(x, "RefDist", "RefYear", "PrNo")).
                                                     OrderBy(Function(x) x("Kind").Trim).ThenBy(Function(x) x("SeqNo").Trim).Select(Function(x) x("Kind").Trim & ":" & x("MsgId").Trim))
                Dim newM As String = String.Join(" ", stage.All("GD").Select(Function(s) New PO_REQ_MSG("Initialize").FromString(s, stage.DataType)).
                                                     Where(Function(m) m.MsgId.Trim <> "").OrderBy(Function(m) m.Kind.Trim).ThenBy(Function(m) m.SeqNo.Trim).
                                                     Select(Function(m) m.Kind.Trim & ":" & m.MsgId.Trim))
                If oldM <> newM Then logs.Add(New LogEntry("$MSGS ", "Messages", oldM, newM))
            End If
            ' A PO's description, vendor and type are the PO header's (POH), a remote requisition's its own (MD).
            Dim newVendor As String = If(Same(oldH.RemoteVeNo, newH.RemoteVeNo), "", newH.RemoteVeNo.Trim)
            Dim newType As String = If(Same(oldH.PoType, newH.PoType), "", newH.PoType.Trim)
            If stage.Has("POH") Then
                Dim newP As PO_HEADER = New PO_HEADER("Initialize").FromString(stage.All("POH")(0), stage.DataType)
                For Each f In {Tuple.Create("$PODSC", "PO Description", po("PohxDesc").Trim, newP.PohxDesc.Trim),
                               Tuple.Create("$VENDR", "PO Vendor", po("PohxVeNo").Trim, newP.PohxVeNo.Trim),
                               Tuple.Create("$VADDR", "PO Vendor Address", po("PohxVeAddrNo").Trim, newP.PohxVeAddrNo.Trim),
                               Tuple.Create("$POTYP", "PO Order Type", po("PohxType").Trim, newP.PohxType.Trim)}
                    If Not Same(f.Item3, f.Item4) Then logs.Add(New LogEntry(f.Item1, f.Item2, f.Item3, f.Item4))
                Next
                If Not Same(po("PohxVeNo"), newP.PohxVeNo) Then newVendor = newP.PohxVeNo.Trim
                If Not Same(po("PohxType"), newP.PohxType) Then newType = newP.PohxType.Trim
            End If

            If Not ReqHandlers.IsZero(newVendor) Then
                Dim v As StoreRow = ReqHandlers.VendorRow(k.District, newVendor)
                If v Is Nothing Then
                    Answer(reply, "Error: Vendor " & newVendor & " not found")
                    Return
                End If
                If v("Deleted").Trim.ToUpper = "Y" Then
                    Answer(reply, "Error: Vendor " & newVendor & " is no longer used")
                    Return
                End If
            End If
            If newType <> "" AndAlso DataStore.Find("m_po_type", Function(x) Same(x("PotDist"), k.District) AndAlso Same(x("PotType"), newType)) Is Nothing Then
                Answer(reply, "Error: PO type " & newType & " not found")
                Return
            End If
            If logs.Count = 0 Then
                Answer(reply, "Error: No header changes were found for PO " & k.PONo)
                Return
            End If
            If req.Crit(14, 1).ToUpper <> "Y" Then
                Answer(reply, "")
                Return
            End If

            Dim oldPODesc As String = po("PohxDesc").Trim
            StoreChange(k, rk, stage, logs)
            ' The PO's header follows a changed requisition description (as WritePO made it from it),
            ' and without a POH the requisition's vendor and type too.
            po = PORow(k)
            If po IsNot Nothing Then
                If Not Same(oldH.BoardDesc, newH.BoardDesc) AndAlso po("PohxDesc").Trim = oldPODesc Then po("PohxDesc") = newH.BoardDesc.Trim
                If Not stage.Has("POH") Then
                    If Not ReqHandlers.IsZero(newH.RemoteVeNo) Then
                        po("PohxVeNo") = Fixed.Zero(newH.RemoteVeNo, 6)
                        po("PohxVeAddrNo") = If(newH.RemoteVeAddrNo.Trim = "", "00", Fixed.Zero(newH.RemoteVeAddrNo, 2))
                    End If
                    If newH.PoType.Trim <> "" Then po("PohxType") = newH.PoType.Trim
                End If
                DataStore.Save("po_header")
            End If
            RecordChange(k, stage, "$HEADR", "Header Change", req.UserName, logs)
            Answer(reply, "")
        End Sub
#End Region

#Region "Items (04/01, 04/02, 05/01) and delete (09/01)"
        ''' <summary>The checks and the commit of a change of items; commit = the request commits.</summary>
        Private Shared Sub ChangeItems(ByVal req As ServerRequest, ByVal reply As ServerReply, ByVal commit As Boolean, ByVal adding As Boolean,
                                       ByVal typeCode As String, ByVal typeDesc As String)
            Dim k As POKey = POKey.Of33(req)
            Dim po As StoreRow = PORow(k)
            Dim rk As ReqHandlers.ReqKey = ReqKeyOf(k, po)
            Dim rq As StoreRow = ReqRow(rk)
            Dim stage As ChangeStage = StageOf(k)
            Dim err As String = ChangeError(k, po, rq, stage)
            If err = "" AndAlso rq Is Nothing Then err = "Error: PO " & k.PONo & " has no requisition; its items cannot be changed"
            If err = "" AndAlso Not stage.Has("DLX") Then err = "Error: The item records were not sent for PO " & k.PONo
            Dim added As Integer = 0
            Dim logs As List(Of LogEntry) = Nothing
            If err = "" Then logs = ItemChanges(rk, stage, added, err)
            If err = "" AndAlso adding AndAlso added = 0 Then err = "Error: No item was added to PO " & k.PONo
            If err = "" AndAlso logs.Count = 0 Then err = "Error: No item changes were found for PO " & k.PONo
            If err <> "" OrElse Not commit Then
                Answer(reply, err)
                Return
            End If
            StoreChange(k, rk, stage, logs)
            RecordChange(k, stage, typeCode, typeDesc, req.UserName, logs)
            Answer(reply, "")
        End Sub

        ''' <summary>04/01: change of items (records sent in 12/01). Criteria: key33, "Y" at 16 to commit. Reply: 01, 03 or 04.</summary>
        <ServerCommand("POCO", "04", "01")>
        Public Shared Sub ChangeItem(ByVal req As ServerRequest, ByVal reply As ServerReply)
            ChangeItems(req, reply, req.Crit(16, 1).ToUpper = "Y", False, "$CITEM", "Item Change")
        End Sub

        ''' <summary>04/02: change of item descriptions (records sent in 12/01), committed at once. Criteria: key33, "00" at 14-15.</summary>
        <ServerCommand("POCO", "04", "02")>
        Public Shared Sub ChangeDescription(ByVal req As ServerRequest, ByVal reply As ServerReply)
            ChangeItems(req, reply, True, False, "$CDESC", "Description Change")
        End Sub

        ''' <summary>05/01: items added (records sent in 12/01: the items with a line number not stored yet). Criteria: key33, "Y" at 16 to commit.</summary>
        <ServerCommand("POCO", "05", "01")>
        Public Shared Sub AddItem(ByVal req As ServerRequest, ByVal reply As ServerReply)
            ChangeItems(req, reply, req.Crit(16, 1).ToUpper = "Y", True, "$AITEM", "Add Item")
        End Sub

        ''' <summary>
        ''' What an item of a requisition charges to the lines of its PO: the item's account lines
        ''' (po_req_acct, AcctLine = the PO line) with their tax; when it has none, its net cost
        ''' (quantity x price - discount, with the requisition's tax when taxed) on the first open line.
        ''' </summary>
        Private Shared Function ItemCharges(ByVal rk As ReqHandlers.ReqKey, ByVal item As PO_REQ_ITEM, ByVal poLines As List(Of StoreRow)) As Dictionary(Of Integer, Decimal)
            Dim charges As New Dictionary(Of Integer, Decimal)
            Dim line As Integer = CInt(Val(item.LineNo))
            For Each a As StoreRow In DataStore.FindAll("po_req_acct", Function(x) rk.Matches(x, "RefDist", "RefYear", "PrNo") AndAlso x.Int("LineNo") = line)
                Dim acctLine As Integer = a.Int("AcctLine")
                If Not charges.ContainsKey(acctLine) Then charges(acctLine) = 0D
                charges(acctLine) += a.Dec("Amount") + a.Dec("Tax")
            Next
            If charges.Values.Sum() <> 0D Then Return charges
            charges.Clear()
            Dim net As Decimal = item.Quantity * item.Price - item.DiscountAmt
            Dim rq As StoreRow = ReqRow(rk)
            If item.SubjTax.Trim.ToUpper = "Y" AndAlso rq IsNot Nothing Then net += Math.Round(net * rq.Dec("TaxPct") / 100D, 2, MidpointRounding.AwayFromZero)
            Dim first As StoreRow = poLines.FirstOrDefault(Function(x) x("PodxAtStat").Trim.ToUpper <> CancelledLine)
            If first IsNot Nothing Then charges(first.Int("PodxAtLine")) = Math.Round(net, 2, MidpointRounding.AwayFromZero)
            Return charges
        End Function

        ''' <summary>
        ''' 09/01: items deleted from the PO. Criteria: key33, count 14-16, "Y" at 17 to commit,
        ''' the items from 38 (4 digits each). Each item must be on the PO and not deleted yet, and
        ''' one item must stay. The commit marks them deleted (Status D), takes what they charged
        ''' off the PO's lines and the requisition's accounts, and logs them whole.
        ''' </summary>
        <ServerCommand("POCO", "09", "01")>
        Public Shared Sub DeleteItems(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            Dim po As StoreRow = PORow(k)
            Dim rk As ReqHandlers.ReqKey = ReqKeyOf(k, po)
            Dim rq As StoreRow = ReqRow(rk)
            Dim err As String = ChangeError(k, po, rq, StageOf(k))
            If err = "" AndAlso rq Is Nothing Then err = "Error: PO " & k.PONo & " has no requisition; its items cannot be deleted"
            Dim count As Integer = CInt(Val(req.Crit(14, 3)))
            Dim wanted As New List(Of Integer)
            For i As Integer = 0 To count - 1
                wanted.Add(CInt(Val(Mid(req.Criteria, 38 + 4 * i, 4))))
            Next
            If err = "" AndAlso wanted.Count = 0 Then err = "Error: No items were chosen to delete"
            Dim rows As New List(Of StoreRow)
            If err = "" Then
                Dim items As List(Of StoreRow) = DataStore.FindAll("po_req_item", Function(x) rk.Matches(x, "RefDist", "RefYear", "PrNo"))
                For Each n As Integer In wanted
                    Dim r As StoreRow = items.FirstOrDefault(Function(x) x.Int("LineNo") = n)
                    If r Is Nothing Then
                        err = "Error: Item " & Fixed.Zero(n, 4) & " is not on PO " & k.PONo
                        Exit For
                    End If
                    If r("Status").Trim.ToUpper = DeletedItem Then
                        err = "Error: Item " & Fixed.Zero(n, 4) & " is already deleted"
                        Exit For
                    End If
                    If Not rows.Contains(r) Then rows.Add(r)
                Next
                If err = "" AndAlso items.Where(Function(x) x("Status").Trim.ToUpper <> DeletedItem).Count <= rows.Count Then
                    err = "Error: A PO must keep at least one item; cancel the PO instead"
                End If
            End If
            If err <> "" OrElse req.Crit(17, 1).ToUpper <> "Y" Then
                Answer(reply, err)
                Return
            End If

            Dim before As Dictionary(Of String, Decimal) = LineAmounts(k)
            Dim totalBefore As Decimal = POTotal(k)
            Dim descs As Dictionary(Of Integer, List(Of String)) = StoredDescriptions(rk)
            Dim logs As New List(Of LogEntry)
            Dim poLines As List(Of StoreRow) = Lines(k)
            For Each r As StoreRow In rows
                Dim item As PO_REQ_ITEM = ReqHandlers.RowToRecord(Of PO_REQ_ITEM)(r)
                Dim line As Integer = r.Int("LineNo")
                logs.AddRange(WholeItemLog(item, If(descs.ContainsKey(line), descs(line), Nothing), True, line))
                For Each c As KeyValuePair(Of Integer, Decimal) In ItemCharges(rk, item, poLines)
                    Dim pl As StoreRow = poLines.FirstOrDefault(Function(x) x.Int("PodxAtLine") = c.Key)
                    If pl IsNot Nothing Then pl("PodxAtAmt") = Amount(Math.Max(0D, pl.Dec("PodxAtAmt") - c.Value))
                    DataStore.Update("d_req_enc", Function(x) rk.Matches(x, "RqeDist", "RqeYear", "RqeNo") AndAlso x.Int("RqeSeqNo") = c.Key,
                                     Sub(x) x("RqeAmount") = Amount(Math.Max(0D, x.Dec("RqeAmount") - c.Value)))
                Next
                DataStore.Update("po_req_acct", Function(x) rk.Matches(x, "RefDist", "RefYear", "PrNo") AndAlso x.Int("LineNo") = line,
                                 Sub(x)
                                     x("Amount") = "0"
                                     x("Tax") = "0"
                                 End Sub)
                r("Status") = DeletedItem
            Next
            DataStore.Save("po_req_item")
            DataStore.Save("po_detail")
            Reencumber(k, before)
            logs.Add(New LogEntry("$TOTAL", "PO Amount", Amount(totalBefore), Amount(POTotal(k))))
            RecordChange(k, StageOf(k), "$DITEM", "Delete Item", req.UserName, logs)
            Answer(reply, "")
        End Sub
#End Region

#Region "Accounts (06/02, 06/01)"
        ''' <summary>What a PO line still holds: its amount less what was paid on it.</summary>
        Private Shared Function LineBalance(ByVal k As POKey, ByVal l As StoreRow) As Decimal
            Return l.Dec("PodxAtAmt") - PaidOnLine(k, l("PodxAtLine"))
        End Function

        ''' <summary>
        ''' 06/02: the account lines of a PO. Criteria: key33. Reply: 125-character records: line
        ''' 1-2, account 3-62, encumbered 63-78, balance 79-94, "Y" at 95 when it may be changed (an
        ''' open line with a balance on a PO not cancelled), status 96-125.
        ''' </summary>
        <ServerCommand("POCO", "06", "02")>
        Public Shared Sub GetAccounts(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            Dim po As StoreRow = PORow(k)
            If po Is Nothing Then
                reply.SendError("Error: Purchase Order " & k.PONo & " not found")
                Return
            End If
            Dim cancelled As Boolean = IsCancelled(ReqRow(ReqKeyOf(k, po)))
            Dim records As New List(Of String)
            For Each l As StoreRow In Lines(k)
                Dim bal As Decimal = LineBalance(k, l)
                Dim status As String
                If cancelled Then
                    status = "Cancelled"
                ElseIf l("PodxAtStat").Trim.ToUpper = CancelledLine Then
                    status = "Closed"
                ElseIf bal <= 0 Then
                    status = "Paid in full"
                ElseIf bal < l.Dec("PodxAtAmt") Then
                    status = "Partly paid"
                Else
                    status = "Open"
                End If
                records.Add(Fixed.Zero(l("PodxAtLine"), 2) & Fixed.Left(l("PodxAtAcctclass").Trim, 60) & Fixed.Right(Amount(l.Dec("PodxAtAmt")), 16) &
                            Fixed.Right(Amount(bal), 16) & If(status = "Open" OrElse status = "Partly paid", "Y", "N") & Fixed.Left(status, 30))
            Next
            reply.SendRecords(records, AccountRecordSize)
        End Sub

        ''' <summary>
        ''' 06/01: accounts of PO lines replaced, or part of a line moved to another account.
        ''' Criteria: key33, "Y" at 14 to commit, count 35-36, then per change 140 characters: line
        ''' (4), from account (60), to account (60), amount (16). The line must hold the from
        ''' account and at least the amount; the to account must be an active account that POs may
        ''' charge. Moving the whole line replaces its account; less moves the amount to the line
        ''' of the to account (a new line when the PO has none).
        ''' </summary>
        <ServerCommand("POCO", "06", "01")>
        Public Shared Sub ChangeAccounts(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            Dim po As StoreRow = PORow(k)
            Dim rk As ReqHandlers.ReqKey = ReqKeyOf(k, po)
            Dim stage As ChangeStage = StageOf(k)
            Dim err As String = ChangeError(k, po, ReqRow(rk), stage)
            Dim count As Integer = CInt(Val(req.Crit(35, 2)))
            Dim changes As New List(Of Tuple(Of Integer, String, String, Decimal))
            For i As Integer = 0 To count - 1
                Dim rec As String = Fixed.Left(Mid(req.Criteria, 37 + 140 * i, 140), 140)
                Dim amt As Decimal = 0D
                Decimal.TryParse(rec.Substring(124, 16).Trim, NumberStyles.Number, Inv, amt)
                changes.Add(Tuple.Create(CInt(Val(rec.Substring(0, 4))), rec.Substring(4, 60).Trim, rec.Substring(64, 60).Trim, amt))
            Next
            If err = "" AndAlso changes.Count = 0 Then err = "Error: No account changes were sent"
            If err = "" Then
                Dim poLines As List(Of StoreRow) = Lines(k)
                For Each c In changes
                    Dim l As StoreRow = poLines.FirstOrDefault(Function(x) x.Int("PodxAtLine") = c.Item1)
                    If l Is Nothing Then
                        err = "Error: Line " & Fixed.Zero(c.Item1, 4) & " is not on PO " & k.PONo
                    ElseIf l("PodxAtAcctclass").Trim <> c.Item2 Then
                        err = "Error: Line " & Fixed.Zero(c.Item1, 4) & " is not charged to account " & c.Item2
                    ElseIf l("PodxAtStat").Trim.ToUpper = CancelledLine Then
                        err = "Error: Line " & Fixed.Zero(c.Item1, 4) & " is closed"
                    ElseIf c.Item4 <= 0 OrElse c.Item4 > LineBalance(k, l) Then
                        err = "Error: Line " & Fixed.Zero(c.Item1, 4) & ": the amount must be more than zero and not more than the balance " & Amount(LineBalance(k, l))
                    Else
                        Dim a As StoreRow = ReqHandlers.AccountRow(k.District, k.Year, c.Item3)
                        If a Is Nothing Then
                            err = "Error: Account " & c.Item3 & " not found in fiscal year " & k.FY
                        ElseIf a("Status").Trim.ToUpper <> "A" OrElse a("PO").Trim.ToUpper <> "Y" Then
                            err = "Error: Account " & c.Item3 & " may not be charged by purchase orders"
                        End If
                    End If
                    If err <> "" Then Exit For
                Next
            End If
            If err <> "" OrElse req.Crit(14, 1).ToUpper <> "Y" Then
                Answer(reply, err)
                Return
            End If

            Dim before As Dictionary(Of String, Decimal) = LineAmounts(k)
            Dim logs As New List(Of LogEntry)
            For Each c In changes
                Dim poLines As List(Of StoreRow) = Lines(k)
                Dim l As StoreRow = poLines.First(Function(x) x.Int("PodxAtLine") = c.Item1)
                Dim target As StoreRow = poLines.FirstOrDefault(Function(x) x("PodxAtAcctclass").Trim = c.Item3 AndAlso x("PodxAtStat").Trim.ToUpper <> CancelledLine)
                If c.Item4 = l.Dec("PodxAtAmt") AndAlso target Is Nothing Then
                    l("PodxAtAcctclass") = c.Item3
                    logs.Add(New LogEntry("$ACCT ", "Account", c.Item2, c.Item3, "0", c.Item1.ToString))
                    DataStore.Update("d_req_enc", Function(x) rk IsNot Nothing AndAlso rk.Matches(x, "RqeDist", "RqeYear", "RqeNo") AndAlso x.Int("RqeSeqNo") = c.Item1,
                                     Sub(x) x("RqeAcctclass") = c.Item3)
                Else
                    If target Is Nothing Then
                        Dim n As Integer = poLines.Select(Function(x) x.Int("PodxAtLine")).DefaultIfEmpty(0).Max + 1
                        target = DataStore.NewRow("po_detail")
                        target("PohxDist") = k.District
                        target("PohxYear") = k.Year
                        target("PohxNo") = k.PONo
                        target("PodxAtLine") = Fixed.Zero(n, 4)
                        target("PodxAtAcctclass") = c.Item3
                        target("PodxAtAmt") = "0.00"
                        target("PodxAtStat") = l("PodxAtStat")
                        DataStore.Rows("po_detail").Add(target)
                    End If
                    l("PodxAtAmt") = Amount(l.Dec("PodxAtAmt") - c.Item4)
                    target("PodxAtAmt") = Amount(target.Dec("PodxAtAmt") + c.Item4)
                    logs.Add(New LogEntry("$ACCT ", "Amount Moved", c.Item2 & " " & Amount(c.Item4), c.Item3 & " " & Amount(c.Item4), "0", target("PodxAtLine")))
                    If rk IsNot Nothing Then
                        Dim tl As Integer = target.Int("PodxAtLine")
                        DataStore.Update("d_req_enc", Function(x) rk.Matches(x, "RqeDist", "RqeYear", "RqeNo") AndAlso x.Int("RqeSeqNo") = c.Item1,
                                         Sub(x) x("RqeAmount") = Amount(x.Dec("RqeAmount") - c.Item4))
                        Dim enc As StoreRow = DataStore.Find("d_req_enc", Function(x) rk.Matches(x, "RqeDist", "RqeYear", "RqeNo") AndAlso x.Int("RqeSeqNo") = tl)
                        If enc Is Nothing Then
                            enc = DataStore.NewRow("d_req_enc")
                            enc("RqeDist") = rk.District
                            enc("RqeYear") = rk.Year
                            enc("RqeNo") = rk.PrNo
                            enc("RqeSeqNo") = tl.ToString
                            enc("RqeAcctclass") = c.Item3
                            enc("RqeAmount") = Amount(c.Item4)
                            DataStore.Add("d_req_enc", enc)
                        Else
                            enc("RqeAmount") = Amount(enc.Dec("RqeAmount") + c.Item4)
                            DataStore.Save("d_req_enc")
                        End If
                        ' The items' account lines move with the amount, the items last added first, so each item still charges what its PO lines hold.
                        Dim left As Decimal = c.Item4
                        For Each a As StoreRow In DataStore.FindAll("po_req_acct", Function(x) rk.Matches(x, "RefDist", "RefYear", "PrNo") AndAlso x.Int("LineNo") > 0 AndAlso x.Int("AcctLine") = c.Item1).
                                                             OrderByDescending(Function(x) x.Int("LineNo"))
                            If left <= 0D OrElse a.Dec("Amount") + a.Dec("Tax") <= 0D Then Continue For
                            Dim ta As StoreRow = DataStore.Find("po_req_acct", Function(x) rk.Matches(x, "RefDist", "RefYear", "PrNo") AndAlso x.Int("LineNo") = a.Int("LineNo") AndAlso x.Int("AcctLine") = tl)
                            If ta Is Nothing Then
                                ta = DataStore.NewRow("po_req_acct")
                                For Each f As String In {"RefDist", "RefYear", "PrNo", "LineNo"}
                                    ta(f) = a(f)
                                Next
                                ta("AcctLine") = Fixed.Zero(tl, 4)
                                ta("Percent") = "0"
                                DataStore.Rows("po_req_acct").Add(ta)
                            End If
                            For Each f As String In {"Amount", "Tax"}
                                Dim m As Decimal = Math.Max(0D, Math.Min(left, a.Dec(f)))
                                a(f) = Amount(a.Dec(f) - m)
                                ta(f) = Amount(ta.Dec(f) + m)
                                left -= m
                            Next
                        Next
                        DataStore.Save("po_req_acct")
                    End If
                End If
            Next
            DataStore.Save("po_detail")
            Reencumber(k, before)
            RecordChange(k, stage, "$ACCTS", "Account Change", req.UserName, logs)
            Answer(reply, "")
        End Sub
#End Region

#Region "Merge (07/01)"
        ''' <summary>
        ''' 07/01: items of another requisition (or of another PO's requisition) merged into the
        ''' PO. Criteria: district 1-3, year 4-7, source fiscal year 8-11, source PO 12-17, source
        ''' requisition 18-23, the PO 24-29, "Y" at 30 to commit, what becomes of the source at 31
        ''' (N kept, Y the items deleted from the source requisition (one without a PO), X taken off
        ''' the source PO), count 32-35, the source items from 36 (4 digits each). The merged items
        ''' get the next item numbers of the PO's requisition and charge the PO line of their account
        ''' (a new line when the PO has none).
        ''' </summary>
        <ServerCommand("POCO", "07", "01")>
        Public Shared Sub MergeItems(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As New POKey(req.Crit(1, 3), req.Crit(4, 4), req.Crit(24, 6))
            Dim po As StoreRow = PORow(k)
            Dim rk As ReqHandlers.ReqKey = ReqKeyOf(k, po)
            Dim rq As StoreRow = ReqRow(rk)
            Dim stage As ChangeStage = StageOf(k)
            Dim err As String = ChangeError(k, po, rq, stage)
            If err = "" AndAlso rq Is Nothing Then err = "Error: PO " & k.PONo & " has no requisition; items cannot be merged into it"

            Dim srcYear As String = MainHandlers.Year2(req.Crit(8, 4))
            Dim srcPO As String = req.Crit(12, 6)
            Dim srcReq As String = req.Crit(18, 6)
            If ReqHandlers.IsZero(srcReq) AndAlso Not ReqHandlers.IsZero(srcPO) Then
                Dim sp As StoreRow = POHandlers.POHeaderRow(k.District, srcYear, srcPO)
                If sp IsNot Nothing Then srcReq = sp("PohxReqNo")
            End If
            Dim sk As New ReqHandlers.ReqKey(k.District, srcYear, srcReq)
            Dim sh As StoreRow = ReqHandlers.HeaderRow(sk)
            Dim how As String = req.Crit(31, 1).ToUpper
            Dim count As Integer = CInt(Val(req.Crit(32, 4)))
            Dim wanted As New List(Of Integer)
            For i As Integer = 0 To count - 1
                wanted.Add(CInt(Val(Mid(req.Criteria, 36 + 4 * i, 4))))
            Next
            Dim srcHasPO As Boolean = sh IsNot Nothing AndAlso Not ReqHandlers.IsZero(sh("PoNo"))
            If err = "" Then
                If sh Is Nothing Then
                    err = "Error: Requisition " & sk.PrNo & " not found in fiscal year " & srcYear
                ElseIf rk IsNot Nothing AndAlso sk.ToString = rk.ToString Then
                    err = "Error: Items cannot be merged from the PO's own requisition"
                ElseIf ReqHandlers.IsCancelled(sh) OrElse IsCancelled(sh) Then
                    err = "Error: Requisition " & sk.PrNo & " is cancelled"
                ElseIf wanted.Count = 0 Then
                    err = "Error: No items were chosen to merge"
                ElseIf how = "Y" AndAlso srcHasPO Then
                    err = "Error: You cannot delete a requisition that has a PO"
                ElseIf how = "X" AndAlso Not srcHasPO Then
                    err = "Error: The source requisition does not have a PO, cannot cancel source PO"
                End If
            End If
            Dim srcItems As New List(Of StoreRow)
            If err = "" Then
                Dim all As List(Of StoreRow) = DataStore.FindAll("po_req_item", Function(x) sk.Matches(x, "RefDist", "RefYear", "PrNo"))
                For Each n As Integer In wanted
                    Dim r As StoreRow = all.FirstOrDefault(Function(x) x.Int("LineNo") = n AndAlso x("Status").Trim.ToUpper <> DeletedItem)
                    If r Is Nothing Then
                        err = "Error: Item " & Fixed.Zero(n, 4) & " is not on requisition " & sk.PrNo
                        Exit For
                    End If
                    If Not srcItems.Contains(r) Then srcItems.Add(r)
                Next
            End If
            If err <> "" OrElse req.Crit(30, 1).ToUpper <> "Y" Then
                Answer(reply, err)
                Return
            End If

            Dim before As Dictionary(Of String, Decimal) = LineAmounts(k)
            Dim totalBefore As Decimal = POTotal(k)
            Dim srcDescs As Dictionary(Of Integer, List(Of String)) = StoredDescriptions(sk)
            Dim srcPOKey As POKey = If(srcHasPO, New POKey(k.District, srcYear, sh("PoNo")), Nothing)
            Dim srcBefore As Dictionary(Of String, Decimal) = If(srcPOKey Is Nothing, Nothing, LineAmounts(srcPOKey))
            Dim srcLines As List(Of StoreRow) = If(srcPOKey Is Nothing, New List(Of StoreRow), Lines(srcPOKey))
            Dim srcEnc As List(Of StoreRow) = DataStore.FindAll("d_req_enc", Function(x) sk.Matches(x, "RqeDist", "RqeYear", "RqeNo"))
            Dim nextLine As Integer = DataStore.FindAll("po_req_item", Function(x) rk.Matches(x, "RefDist", "RefYear", "PrNo")).Select(Function(x) x.Int("LineNo")).DefaultIfEmpty(0).Max
            Dim logs As New List(Of LogEntry)
            For Each r As StoreRow In srcItems
                Dim item As PO_REQ_ITEM = ReqHandlers.RowToRecord(Of PO_REQ_ITEM)(r)
                Dim srcLine As Integer = r.Int("LineNo")
                nextLine += 1
                Dim moved As PO_REQ_ITEM = item
                moved.RefYear = rk.Year
                moved.LineNo = Fixed.Zero(nextLine, 4)
                moved.ItemNo = Fixed.Zero(nextLine, 4)
                moved.Status = ""
                Dim ir As StoreRow = DataStore.NewRow("po_req_item")
                ReqHandlers.RecordToRow(moved, ir)
                ir("RefDist") = rk.District
                ir("RefYear") = rk.Year
                ir("PrNo") = rk.PrNo
                DataStore.Rows("po_req_item").Add(ir)
                If srcDescs.ContainsKey(srcLine) Then
                    Dim seq As Integer = 0
                    For Each d As String In srcDescs(srcLine)
                        seq += 1
                        Dim dr As StoreRow = DataStore.NewRow("po_req_desc")
                        dr("RefDist") = rk.District
                        dr("RefYear") = rk.Year
                        dr("PrNo") = rk.PrNo
                        dr("LineNo") = Fixed.Zero(nextLine, 4)
                        dr("Seq") = Fixed.Zero(seq, 2)
                        dr("Desc") = d
                        DataStore.Rows("po_req_desc").Add(dr)
                    Next
                End If

                ' What the item charges, by account: its source account lines (the source PO's lines, else the source requisition's accounts).
                Dim byAccount As New Dictionary(Of String, Decimal)
                For Each c As KeyValuePair(Of Integer, Decimal) In ItemCharges(sk, item, srcLines)
                    Dim sl As StoreRow = srcLines.FirstOrDefault(Function(x) x.Int("PodxAtLine") = c.Key)
                    Dim se As StoreRow = srcEnc.FirstOrDefault(Function(x) x.Int("RqeSeqNo") = c.Key)
                    Dim acct As String = If(sl IsNot Nothing, sl("PodxAtAcctclass").Trim, If(se IsNot Nothing, se("RqeAcctclass").Trim, ""))
                    If Not byAccount.ContainsKey(acct) Then byAccount(acct) = 0D
                    byAccount(acct) += c.Value
                    If how = "X" AndAlso sl IsNot Nothing Then sl("PodxAtAmt") = Amount(Math.Max(0D, sl.Dec("PodxAtAmt") - c.Value))
                    If how = "Y" AndAlso se IsNot Nothing Then se("RqeAmount") = Amount(Math.Max(0D, se.Dec("RqeAmount") - c.Value))
                Next
                If byAccount.Count = 0 Then
                    Dim net As Decimal = Math.Round(item.Quantity * item.Price - item.DiscountAmt, 2, MidpointRounding.AwayFromZero)
                    Dim se As StoreRow = srcEnc.OrderBy(Function(x) x.Int("RqeSeqNo")).FirstOrDefault
                    byAccount(If(se Is Nothing, "", se("RqeAcctclass").Trim)) = net
                End If
                Dim poLines As List(Of StoreRow) = Lines(k)
                Dim acctLine As Integer = 0
                For Each c As KeyValuePair(Of String, Decimal) In byAccount
                    Dim target As StoreRow = poLines.FirstOrDefault(Function(x) x("PodxAtAcctclass").Trim = c.Key AndAlso x("PodxAtStat").Trim.ToUpper <> CancelledLine)
                    If target Is Nothing AndAlso c.Key = "" Then target = poLines.FirstOrDefault(Function(x) x("PodxAtStat").Trim.ToUpper <> CancelledLine)
                    If target Is Nothing Then
                        target = DataStore.NewRow("po_detail")
                        target("PohxDist") = k.District
                        target("PohxYear") = k.Year
                        target("PohxNo") = k.PONo
                        target("PodxAtLine") = Fixed.Zero(poLines.Select(Function(x) x.Int("PodxAtLine")).DefaultIfEmpty(0).Max + 1, 4)
                        target("PodxAtAcctclass") = c.Key
                        target("PodxAtAmt") = "0.00"
                        target("PodxAtStat") = ""
                        DataStore.Rows("po_detail").Add(target)
                        poLines.Add(target)
                    End If
                    target("PodxAtAmt") = Amount(target.Dec("PodxAtAmt") + c.Value)
                    acctLine = target.Int("PodxAtLine")
                    Dim ar As StoreRow = DataStore.NewRow("po_req_acct")
                    ar("RefDist") = rk.District
                    ar("RefYear") = rk.Year
                    ar("PrNo") = rk.PrNo
                    ar("LineNo") = Fixed.Zero(nextLine, 4)
                    ar("AcctLine") = Fixed.Zero(acctLine, 4)
                    ar("Percent") = "0"
                    ar("Amount") = Amount(c.Value)
                    ar("Tax") = "0"
                    DataStore.Rows("po_req_acct").Add(ar)
                    Dim enc As StoreRow = DataStore.Find("d_req_enc", Function(x) rk.Matches(x, "RqeDist", "RqeYear", "RqeNo") AndAlso x.Int("RqeSeqNo") = acctLine)
                    If enc Is Nothing Then
                        enc = DataStore.NewRow("d_req_enc")
                        enc("RqeDist") = rk.District
                        enc("RqeYear") = rk.Year
                        enc("RqeNo") = rk.PrNo
                        enc("RqeSeqNo") = acctLine.ToString
                        enc("RqeAcctclass") = target("PodxAtAcctclass")
                        enc("RqeAmount") = Amount(c.Value)
                        DataStore.Rows("d_req_enc").Add(enc)
                    Else
                        enc("RqeAmount") = Amount(enc.Dec("RqeAmount") + c.Value)
                    End If
                Next
                Dim note As String = "Merged from " & If(srcHasPO, "PO " & Fixed.Zero(sh("PoNo"), 6) & " ", "") & "RQ " & sk.PrNo & " item " & Fixed.Zero(srcLine, 4)
                logs.AddRange(WholeItemLog(moved, If(srcDescs.ContainsKey(srcLine), srcDescs(srcLine), Nothing), False, nextLine, note))
                If how = "Y" OrElse how = "X" Then r("Status") = DeletedItem
            Next
            For Each t As String In {"po_req_item", "po_req_desc", "po_req_acct", "d_req_enc", "po_detail"}
                DataStore.Save(t)
            Next
            Reencumber(k, before)
            If srcPOKey IsNot Nothing Then Reencumber(srcPOKey, srcBefore)
            If (how = "Y" OrElse how = "X") AndAlso DataStore.FindAll("po_req_item", Function(x) sk.Matches(x, "RefDist", "RefYear", "PrNo")).
                                                        All(Function(x) x("Status").Trim.ToUpper = DeletedItem) Then
                If how = "Y" Then
                    sh("RemoteReqStatus") = "X"
                    DataStore.Save("po_req_header")
                Else
                    CancelPO(srcPOKey)
                End If
            End If
            logs.Add(New LogEntry("$TOTAL", "PO Amount", Amount(totalBefore), Amount(POTotal(k))))
            RecordChange(k, stage, "$MERGE", "Merge Items", req.UserName, logs)
            Answer(reply, "")
        End Sub
#End Region

#Region "Cancel (08/01), uncancel (08/02)"
        ''' <summary>Cancels a PO: its requisition's status C (the one before kept in PriorStatus), its open lines C (the status before kept in PodxPriorStat, PodxCancelled Y), their encumbrance released.</summary>
        Private Shared Sub CancelPO(ByVal k As POKey)
            Dim before As Dictionary(Of String, Decimal) = LineAmounts(k)
            Dim rk As ReqHandlers.ReqKey = ReqKeyOf(k, PORow(k))
            If rk IsNot Nothing Then
                DataStore.Update("po_req_header", Function(x) rk.Matches(x, "RefDist", "PrRefYear", "PrNo"),
                                 Sub(x)
                                     x("PriorStatus") = x("Status")
                                     x("Status") = CancelledStatus
                                 End Sub)
            End If
            DataStore.Update("po_detail", Function(x) Same(x("PohxDist"), k.District) AndAlso Same(x("PohxYear"), k.Year) AndAlso Same(x("PohxNo"), k.PONo) AndAlso
                                                      x("PodxAtStat").Trim.ToUpper <> CancelledLine,
                             Sub(x)
                                 x("PodxPriorStat") = x("PodxAtStat")
                                 x("PodxCancelled") = "Y"
                                 x("PodxAtStat") = CancelledLine
                             End Sub)
            Reencumber(k, before)
        End Sub

        ''' <summary>The description of a cancel or uncancel (14-43 of the 63-character criteria).</summary>
        Private Shared Function ReasonOf(ByVal req As ServerRequest) As String
            Return req.Crit(14, 30)
        End Function

        ''' <summary>
        ''' 08/01: the PO cancelled. Criteria: key33, the description 14-43. Besides ChangeError the
        ''' PO must have no payments made. Reply: 01, 03 or 04.
        ''' </summary>
        <ServerCommand("POCO", "08", "01")>
        Public Shared Sub Cancel(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            Dim po As StoreRow = PORow(k)
            Dim rq As StoreRow = ReqRow(ReqKeyOf(k, po))
            Dim stage As ChangeStage = StageOf(k)
            Dim err As String = ChangeError(k, po, rq, stage)
            If err = "" AndAlso rq Is Nothing Then err = "Error: PO " & k.PONo & " has no requisition to cancel"
            If err = "" AndAlso Payments(k).Any(Function(x) x("Status").Trim.ToUpper = "P") Then err = "Error: Payments have been made on PO " & k.PONo & "; it cannot be cancelled"
            If err <> "" Then
                Answer(reply, err)
                Return
            End If
            Dim total As Decimal = POTotal(k)
            CancelPO(k)
            Dim logs As New List(Of LogEntry) From {New LogEntry("$CANXL", "PO Status", "Open " & Amount(total), "Cancelled")}
            If ReasonOf(req) <> "" Then logs.Add(New LogEntry("$CANXL", "Reason", "", ReasonOf(req)))
            RecordChange(k, stage, "$CANXL", "Cancel PO", req.UserName, logs)
            Answer(reply, "")
        End Sub

        ''' <summary>08/02: a cancelled PO reinstated: the statuses it had before, its encumbrance back. Criteria and reply as 08/01.</summary>
        <ServerCommand("POCO", "08", "02")>
        Public Shared Sub Uncancel(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As POKey = POKey.Of33(req)
            Dim po As StoreRow = PORow(k)
            Dim rk As ReqHandlers.ReqKey = ReqKeyOf(k, po)
            Dim stage As ChangeStage = StageOf(k)
            Dim err As String = ChangeError(k, po, ReqRow(rk), stage, True)
            If err <> "" Then
                Answer(reply, err)
                Return
            End If
            Dim before As Dictionary(Of String, Decimal) = LineAmounts(k)
            DataStore.Update("po_req_header", Function(x) rk.Matches(x, "RefDist", "PrRefYear", "PrNo"),
                             Sub(x)
                                 x("Status") = x("PriorStatus")
                                 x("PriorStatus") = ""
                             End Sub)
            DataStore.Update("po_detail", Function(x) Same(x("PohxDist"), k.District) AndAlso Same(x("PohxYear"), k.Year) AndAlso Same(x("PohxNo"), k.PONo) AndAlso
                                                      x("PodxCancelled").Trim.ToUpper = "Y",
                             Sub(x)
                                 x("PodxAtStat") = x("PodxPriorStat")
                                 x("PodxPriorStat") = ""
                                 x("PodxCancelled") = ""
                             End Sub)
            Reencumber(k, before)
            Dim logs As New List(Of LogEntry) From {New LogEntry("$UNCXL", "PO Status", "Cancelled", "Open " & Amount(POTotal(k)))}
            If ReasonOf(req) <> "" Then logs.Add(New LogEntry("$UNCXL", "Reason", "", ReasonOf(req)))
            RecordChange(k, stage, "$UNCXL", "Uncancel PO", req.UserName, logs)
            Answer(reply, "")
        End Sub
#End Region

#Region "Attachment description (14/06)"
        ''' <summary>
        ''' 14/06 on GLPXCM: the description of an attachment changed (frmUploadChgDesc). Criteria:
        ''' document 1-9, description 10-69. Reply: 01, 03; 04 when the document is not stored or
        ''' the description is blank.
        ''' </summary>
        <ServerCommand("GLPXCM", "14", "06")>
        Public Shared Sub ChangeAttachmentDescription(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim docID As String = req.Crit(1, 9)
            Dim description As String = req.Crit(10, 60)
            If description = "" Then
                reply.SendError("Error: A description must be entered")
                Return
            End If
            Dim n As Integer = DataStore.Update("attachments", Function(x) docID <> "" AndAlso Same(x("DocID"), docID) AndAlso x("Deleted").Trim.ToUpper <> "Y",
                                                Sub(x)
                                                    x("Description") = description
                                                    x("LastUser") = req.UserName
                                                    x("LastDate") = Today8()
                                                    x("LastTime") = Now.ToString("HHmm", Inv)
                                                End Sub)
            If n = 0 Then
                reply.SendError("Error: Document " & docID & " not found")
                Return
            End If
            reply.Start()
            reply.Done()
        End Sub
#End Region

    End Class

End Namespace
