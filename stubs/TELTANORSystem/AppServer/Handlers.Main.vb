' Part of the application-server stand-in: the handlers of the main window and its start-up (the
' district record 04/06 and 04/01, the district's requisition options 12/03 (DIYRPOXD), the locations
' 13/06, the routing status 03/15, the routing queues 13/05, the user's approval queue 03/01 and its
' legend 03/02). See the API at the top of AppServer.vb; the tables are described in the header
' comments of stubs/data/<table>.tsv.
'
' Key18 of a queue row (columns 63-80 of the 03/01 record, frmMain.QueueSelectedSeqSuf): the
' requisition and its route step, District(2) Year(2) PrNo(6) Series(4) Seq(2) Suffix(2), all
' zero-filled (MainHandlers.RouteKey). The commands on a queue row (03/03, 03/06, 03/07...) send it
' back in their criteria.

Imports System.Globalization
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.AppServer

    Public NotInheritable Class MainHandlers

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ''' <summary>Length of a queue row (03/01) and of a legend row (03/02).</summary>
        Public Const QueueRecordSize As Integer = 273
        Public Const LegendRecordSize As Integer = 109

        Private Sub New()
        End Sub

#Region "Helpers"
        ''' <summary>Equal as numbers when both are numbers ("001" = "01"), else as trimmed text, ignoring case.</summary>
        Public Shared Function Same(ByVal a As String, ByVal b As String) As Boolean
            Dim x, y As Long
            If Long.TryParse(If(a, "").Trim, x) AndAlso Long.TryParse(If(b, "").Trim, y) Then Return x = y
            Return String.Equals(If(a, "").Trim, If(b, "").Trim, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>Two-digit year of a two- or four-digit year ("2027" gives "27").</summary>
        Public Shared Function Year2(ByVal year As String) As String
            Dim y As String = If(year, "").Trim
            If y.Length > 2 Then y = y.Substring(y.Length - 2)
            Return y.PadLeft(2, "0"c)
        End Function

        ''' <summary>A stored YYYYMMDD date as MM/dd/yyyy, or "" when blank.</summary>
        Public Shared Function ShowDate(ByVal yyyymmdd As String) As String
            Dim d As Date
            If Date.TryParseExact(If(yyyymmdd, "").Trim, "yyyyMMdd", Inv, DateTimeStyles.None, d) Then Return d.ToString("MM/dd/yyyy", Inv)
            Return ""
        End Function

        Private Shared Function YesNo(ByVal value As Boolean) As String
            Return If(value, "Y", "N")
        End Function

        ''' <summary>Key18 of a route row (see the top of this file).</summary>
        Public Shared Function RouteKey(ByVal routeRow As StoreRow) As String
            Return Fixed.Zero(routeRow("District"), 2) & Fixed.Zero(routeRow("Year"), 2) & Fixed.Zero(routeRow("PrNo"), 6) &
                   Fixed.Zero(routeRow("Series"), 4) & Fixed.Zero(routeRow("Seq"), 2) & Fixed.Zero(routeRow("Suffix"), 2)
        End Function
#End Region

#Region "District (04/06, 04/01)"
        ''' <summary>The DISTRICT record of a district_years row (the name from districts).</summary>
        Public Shared Function DistrictRecord(ByVal row As StoreRow) As DISTRICT
            Dim d As New DISTRICT("Initialize")
            Dim names As StoreRow = DataStore.Find("districts", Function(r) Same(r("District"), row("District")))
            d.No = Fixed.Zero(row("District"), 2)
            d.YrNo = Year2(row("YrNo"))
            d.Name = If(names Is Nothing, "", names("Name"))
            d.AcctTitle = row("AcctTitle")
            d.AcNoFields = row.Int("AcNoFields")
            Dim lens() As String = row("AcFieldLen").Split(","c)
            Dim starts() As String = row("AcFieldStart").Split(","c)
            Dim delims() As String = row("AcFieldDelim").Split(","c)
            Dim types() As String = row("AcFieldType").Split(","c)
            For i As Integer = 0 To 9
                If i < lens.Length Then Integer.TryParse(lens(i).Trim, d.AcFieldLen(i))
                If i < starts.Length Then Integer.TryParse(starts(i).Trim, d.AcFieldStart(i))
                If i < delims.Length Then d.AcFieldDelim(i) = delims(i)
                If i < types.Length Then d.AcFieldType(i) = types(i).Trim
            Next
            d.ObjectLoc = row.Int("ObjectLoc")
            d.AcctclassLen = row.Int("AcctclassLen")
            d.AcctPreset = row("AcctPreset")
            d.ActbalFlag = row("ActbalFlag")
            d.OveridePwd = row("OveridePwd")
            Return d
        End Function

        ''' <summary>
        ''' 04/06: the district record of a district and fiscal year. Criteria: district (3,
        ''' zero-filled) and four-digit year. Reply: the DISTRICT record, or none when not stored.
        ''' </summary>
        <ServerCommand("*", "04", "06")>
        Public Shared Sub GetDistrict(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim dist As String = req.Crit(1, 3)
            Dim year As String = Year2(req.Crit(4, 4))
            Dim size As Integer = DISTRICT.GetSize(req.DataType)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("district_years", Function(x) Same(x("District"), dist) AndAlso Same(x("YrNo"), year))
                records.Add(DistrictRecord(r).AsString(req.DataType))
            Next
            reply.SendRecords(records, size)
        End Sub

        ''' <summary>04/01: the district records of every district and fiscal year.</summary>
        <ServerCommand("*", "04", "01")>
        Public Shared Sub GetDistricts(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.Rows("district_years")
                records.Add(DistrictRecord(r).AsString(req.DataType))
            Next
            reply.SendRecords(records, DISTRICT.GetSize(req.DataType))
        End Sub
#End Region

#Region "Requisition options (12/03) and locations (13/06)"
        ''' <summary>
        ''' 12/03: the requisition options of a district and fiscal year (diyrpoxd). Criteria:
        ''' district (3) and four-digit year. Reply: one 29-character record: Active, ReqActive,
        ''' AddEnabled, UpdateEnabled, QueueEnabled (Y/N), CurrentYear (2), ToggleYear (2), Warning
        ''' (20); none when not stored (the caller keeps its defaults).
        ''' </summary>
        <ServerCommand("*", "12", "03")>
        Public Shared Sub GetDIYRPOXD(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim year As String = Year2(req.Crit(4, 4))
            Dim records As New List(Of String)
            Dim o As StoreRow = DataStore.Find("diyrpoxd", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year))
            If o IsNot Nothing Then
                records.Add(Fixed.Left(o("Active"), 1) & Fixed.Left(o("ReqActive"), 1) & Fixed.Left(o("AddEnabled"), 1) &
                            Fixed.Left(o("UpdateEnabled"), 1) & Fixed.Left(o("QueueEnabled"), 1) &
                            Fixed.Left(o("CurrentYear").Trim, 2) & Fixed.Left(o("ToggleYear").Trim, 2) & Fixed.Left(o("Warning"), 20))
            End If
            reply.SendRecords(records, 29)
        End Sub

        ''' <summary>
        ''' 13/06: the locations of a district. Criteria: district (3) and location (4; blank for
        ''' all). Reply: 45-character records: district (3), number (4), name (30), abbreviation (8).
        ''' </summary>
        <ServerCommand("*", "13", "06")>
        Public Shared Sub GetLocations(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim location As String = req.Crit(4, 4)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("location", Function(x) Same(x("District"), district) AndAlso (location = "" OrElse Same(x("No"), location)))
                records.Add(Fixed.Zero(r("District"), 3) & Fixed.Left(r("No").Trim, 4) & Fixed.Left(r("Name"), 30) & Fixed.Left(r("Abbreviation"), 8))
            Next
            reply.SendRecords(records, 45)
        End Sub
#End Region

#Region "Routing status (03/15) and queues (13/05)"
        Private Shared Function RouteUser(ByVal district As String, ByVal userName As String) As StoreRow
            Return DataStore.Find("route_users", Function(x) Same(x("District"), district) AndAlso Same(x("UserName"), userName))
        End Function

        ''' <summary>Whether the user may work any queue of the district (route_users.Superuser).</summary>
        Public Shared Function IsSuperuser(ByVal district As String, ByVal userName As String) As Boolean
            Dim u As StoreRow = RouteUser(district, userName)
            Return u IsNot Nothing AndAlso u("Superuser").Trim.ToUpper = "Y"
        End Function

        ''' <summary>
        ''' 03/15: the routing status of the district for the user. Criteria: district (2). Reply:
        ''' one 30-character record: routing enabled, the user is a routing superuser, queue legend,
        ''' change log display (Y/N/D).
        ''' </summary>
        <ServerCommand("*", "03", "15")>
        Public Shared Sub RoutingStatus(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim o As StoreRow = DataStore.Find("route_options", Function(x) Same(x("District"), district))
            If o Is Nothing Then
                reply.SendError("No routing options for district " & district)
                Return
            End If
            Dim record As String = Fixed.Left(o("RoutingEnabled"), 1) & YesNo(IsSuperuser(district, req.UserName)) &
                                   Fixed.Left(o("QueueLegend"), 1) & Fixed.Left(o("ChangeLogDisplay"), 1)
            reply.SendRecords({record}, 30)
        End Sub

        ''' <summary>
        ''' 13/05: the routing queues of the district. Criteria: district (2). Reply: M_REQ_QUEUE
        ''' records, in the table's order.
        ''' </summary>
        <ServerCommand("*", "13", "05")>
        Public Shared Sub GetQueues(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("m_req_queue", Function(x) Same(x("District"), district))
                Dim q As New M_REQ_QUEUE("Initialize")
                q.RqqeQueue = r("RqqeQueue").Trim
                q.RqqeName = r("RqqeName").Trim
                records.Add(q.AsString(req.DataType))
            Next
            reply.SendRecords(records, M_REQ_QUEUE.GetSize(req.DataType))
        End Sub
#End Region

#Region "The queue (03/01) and its legend (03/02)"
        ''' <summary>
        ''' The queues shown for a 03/01 or 03/02 request: the one picked in columns 21-32 (Select
        ''' Processing Queue, for a superuser), else those of the user in columns 5-12 (View Users
        ''' Queues), else those of the logged-on user; each with its legend number (01, 02, ... in
        ''' the order of m_req_queue).
        ''' </summary>
        Private Shared Function QueuesOf(ByVal req As ServerRequest, ByVal district As String) As List(Of StoreRow)
            Dim picked As String = req.Crit(21, 12)
            Dim owner As String = req.Crit(5, 8)
            If owner = "" Then owner = req.UserName
            Dim queues As List(Of StoreRow) = DataStore.FindAll("m_req_queue", Function(x) Same(x("District"), district))
            If picked <> "" AndAlso IsSuperuser(district, req.UserName) Then
                Return queues.Where(Function(x) Same(x("RqqeQueue"), picked)).ToList
            End If
            Return queues.Where(Function(x) Same(x("Owner"), owner)).ToList
        End Function

        ''' <summary>The requisition's amount: the sum of its items' Quantity x Price - DiscountAmt.</summary>
        Public Shared Function RequisitionAmount(ByVal district As String, ByVal year As String, ByVal prNo As String) As Decimal
            Dim total As Decimal = 0D
            For Each i As StoreRow In DataStore.FindAll("po_req_item", Function(x) Same(x("RefDist"), district) AndAlso Same(x("RefYear"), year) AndAlso Same(x("PrNo"), prNo))
                total += i.Dec("Quantity") * i.Dec("Price") - i.Dec("DiscountAmt")
            Next
            Return total
        End Function

        ''' <summary>
        ''' The 273-character queue record of a waiting route step (layout in frmMain.ProcessDatabaseReturn):
        ''' req 1-6, description 7-36, date added 37-46, series 47-48, queue 49-60, legend number 61-62,
        ''' Key18 63-80, referred 81, vendor 82-111, amount 112-125, submitted by 126-133, group
        ''' 134-145, approval notes 146, assigns PO 147, delivery 148-157, site 158-161, commodity
        ''' 162-173, referred back 174, RQ notes 175, attachment 176, without accounts 177 (A),
        ''' may approve without accounts 178, date queued 179-188, PO type 189-190.
        ''' </summary>
        Private Shared Function QueueRecord(ByVal stepRow As StoreRow, ByVal queue As StoreRow, ByVal legendNo As Integer) As String
            Dim district As String = stepRow("District")
            Dim year As String = stepRow("Year")
            Dim prNo As String = stepRow("PrNo")
            Dim h As StoreRow = DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), year) AndAlso Same(x("PrNo"), prNo))
            If h Is Nothing Then h = New StoreRow
            Dim vendor As StoreRow = DataStore.Find("vendor", Function(x) Same(x("District"), district) AndAlso Same(x("No"), h("RemoteVeNo")))
            Dim routeOfReq As List(Of StoreRow) = DataStore.FindAll("route", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso Same(x("PrNo"), prNo))
            Dim hasRQNote As Boolean = DataStore.Find("d_notepad", Function(x) Same(x("NtglDist"), district) AndAlso Same(x("NtglYear"), year) AndAlso
                                                          x("NtglType").Trim.ToUpper = "RQ" AndAlso Same(x("NtglRefNo"), prNo)) IsNot Nothing
            Dim hasAttachment As Boolean = DataStore.Find("attachments", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso
                                                              x("ReqNo").Trim <> "" AndAlso Same(x("ReqNo"), prNo) AndAlso x("Deleted").Trim.ToUpper <> "Y") IsNot Nothing
            Dim hasAccounts As Boolean = ReqHandlers.HasAccounts(New ReqHandlers.ReqKey(district, year, prNo))

            Dim sb As New Text.StringBuilder(QueueRecordSize)
            sb.Append(Fixed.Zero(prNo, 6))
            sb.Append(Fixed.Left(h("BoardDesc"), 30))
            sb.Append(Fixed.Left(ShowDate(h("DateAdded")), 10))
            sb.Append(Fixed.Zero(stepRow("Series"), 2))
            sb.Append(Fixed.Left(queue("RqqeQueue").Trim, 12))
            sb.Append(Fixed.Zero(legendNo, 2))
            sb.Append(RouteKey(stepRow))
            sb.Append(YesNo(stepRow("Referred").Trim.ToUpper = "Y"))
            sb.Append(Fixed.Left(If(vendor Is Nothing, "", vendor("Name")), 30))
            sb.Append(Fixed.Right(RequisitionAmount(district, year, prNo).ToString("#,##0.00", Inv), 14))
            sb.Append(Fixed.Left(h("AuditId").Trim, 8))
            sb.Append(Fixed.Left("", 12))
            sb.Append(YesNo(routeOfReq.Any(Function(x) x("Comment").Trim <> "")))
            sb.Append(YesNo(queue("AssignPO").Trim.ToUpper = "Y"))
            sb.Append(Fixed.Left(ShowDate(h("RequiredDeliveryDate")), 10))
            sb.Append(Fixed.Left(h("Site").Trim, 4))
            sb.Append(Fixed.Left(h("CommodityCode").Trim, 12))
            sb.Append(YesNo(stepRow("ReferredBack").Trim.ToUpper = "Y"))
            sb.Append(YesNo(hasRQNote))
            sb.Append(YesNo(hasAttachment))
            sb.Append(If(hasAccounts, "N", "A"))
            sb.Append(YesNo(queue("ApproveWOAccts").Trim.ToUpper = "Y"))
            sb.Append(Fixed.Left(ShowDate(stepRow("WaitDate")), 10))
            sb.Append(Fixed.Left(h("PoType").Trim, 2))
            Return Fixed.Left(sb.ToString, QueueRecordSize)
        End Function

        ''' <summary>A cancelled requisition (po_req_header.RemoteReqStatus X) waits in no queue.</summary>
        Public Shared Function IsCancelled(ByVal district As String, ByVal year As String, ByVal prNo As String) As Boolean
            Dim h As StoreRow = DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), year) AndAlso Same(x("PrNo"), prNo))
            Return h IsNot Nothing AndAlso h("RemoteReqStatus").Trim.ToUpper = "X"
        End Function

        ''' <summary>
        ''' 03/01: the requisitions waiting in the user's queues (see QueuesOf) for the district and
        ''' fiscal year. Criteria: district (2), year (2), user (5-12), picked queue (21-32). Reply:
        ''' one 273-character record per waiting route step, by requisition number.
        ''' </summary>
        <ServerCommand("*", "03", "01")>
        Public Shared Sub GetQueue(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim year As String = req.Crit(3, 2)
            Dim queues As List(Of StoreRow) = QueuesOf(req, district)
            Dim records As New List(Of String)
            Dim waiting As List(Of StoreRow) = DataStore.FindAll("route", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso
                                                                      x("Status").Trim.ToUpper = "W")
            For Each stepRow As StoreRow In waiting.OrderBy(Function(x) x("PrNo").Trim)
                Dim n As Integer = queues.FindIndex(Function(q) Same(q("RqqeQueue"), stepRow("Queue")))
                If n < 0 OrElse IsCancelled(district, year, stepRow("PrNo")) Then Continue For
                records.Add(QueueRecord(stepRow, queues(n), n + 1))
            Next
            reply.SendRecords(records, QueueRecordSize)
        End Sub

        ''' <summary>
        ''' 03/02: the legend of the queues 03/01 shows (same criteria). Reply: 109-character
        ''' records: legend number (2), queue name (30), owner (16), owner absent (1), absent until
        ''' (10, MM/dd/yyyy).
        ''' </summary>
        <ServerCommand("*", "03", "02")>
        Public Shared Sub GetLegend(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim records As New List(Of String)
            Dim n As Integer = 0
            For Each q As StoreRow In QueuesOf(req, district)
                n += 1
                Dim owner As StoreRow = RouteUser(district, q("Owner"))
                Dim absent As Boolean = owner IsNot Nothing AndAlso owner("Absent").Trim.ToUpper = "Y"
                records.Add(Fixed.Zero(n, 2) & Fixed.Left(q("RqqeName").Trim, 30) & Fixed.Left(q("Owner").Trim, 16) &
                            YesNo(absent) & Fixed.Left(If(absent, ShowDate(owner("AbsentEnds")), ""), 10))
            Next
            reply.SendRecords(records, LegendRecordSize)
        End Sub
#End Region

#Region "PO quick view (05/02)"
        ''' <summary>Length of a quick view record (05/02).</summary>
        Public Const QuickViewRecordSize As Integer = 120

        ''' <summary>
        ''' A 120-character quick view record (frmMain.ProcessDatabaseReturn, DisplayQuickView): type
        ''' 1-2 (01 header, 02 items, 03 accounts), subtype 3-4, line 5-8, special subtype 9-10, text
        ''' 21-120.
        ''' </summary>
        Private Shared Function QuickViewLine(ByVal type As String, ByVal subType As String, ByVal line As Integer, ByVal text As String) As String
            Return type & subType & Fixed.Zero(line, 4) & "  " & Space(10) & Fixed.Left(text, 100)
        End Function

        Private Shared Function Money(ByVal amount As Decimal) As String
            Return amount.ToString("#,##0.00", Inv)
        End Function

        ''' <summary>
        ''' 05/02: the quick view of a purchase order or requisition. Criteria: district (2), year
        ''' (3-4), requisition (5-14) and PO (15-24), zero-filled (blank or zero = none). Reply: the
        ''' header (title, numbers, dates, vendor and its address, ship-to site, amount), the
        ''' requisition's beginning and end messages (01/02 their codes, 01/03 their text lines after
        ''' a 9-character code and level prefix), its items with their description lines, then the
        ''' account lines (the PO's po_detail lines, else the requisition's d_req_enc lines). Nothing
        ''' when neither is stored.
        ''' </summary>
        <ServerCommand("*", "05", "02")>
        Public Shared Sub GetPOQuickView(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim year As String = Year2(req.Crit(3, 2))
            Dim prNo As String = req.Crit(5, 10)
            Dim poNo As String = req.Crit(15, 10)
            If Same(prNo, "0") Then prNo = ""
            If Same(poNo, "0") Then poNo = ""

            Dim po As StoreRow = Nothing
            If poNo <> "" Then po = POHandlers.POHeaderRow(district, year, poNo)
            If prNo = "" AndAlso po IsNot Nothing AndAlso Not Same(po("PohxReqNo"), "0") AndAlso po("PohxReqNo").Trim <> "" Then prNo = po("PohxReqNo")
            Dim h As StoreRow = Nothing
            If prNo <> "" Then h = DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), year) AndAlso Same(x("PrNo"), prNo))
            If po Is Nothing AndAlso h IsNot Nothing AndAlso h("PoNo").Trim <> "" AndAlso Not Same(h("PoNo"), "0") Then
                po = POHandlers.POHeaderRow(district, year, h("PoNo"))
            End If
            If po Is Nothing AndAlso h Is Nothing Then
                reply.SendRecords(New List(Of String), QuickViewRecordSize)
                Return
            End If

            Dim lines As New List(Of String)
            Dim vendorNo As String = If(po IsNot Nothing, po("PohxVeNo"), h("RemoteVeNo"))
            Dim vendor As StoreRow = DataStore.Find("vendor", Function(x) Same(x("District"), district) AndAlso Same(x("No"), vendorNo))
            lines.Add(QuickViewLine("01", "00", 0, ""))
            lines.Add(QuickViewLine("01", "01", 0, "PO: " & If(po Is Nothing, "", po("PohxNo").Trim).PadRight(8) &
                                                   "Req: " & If(h Is Nothing, "", Fixed.Zero(h("PrNo"), 6)).PadRight(8) &
                                                   "District: " & Fixed.Zero(district, 2) & "  Year: " & year))
            If po IsNot Nothing Then
                lines.Add(QuickViewLine("01", "01", 0, "PO Date: " & ShowDate(po("PohxDate")).PadRight(12) & "Entered: " & ShowDate(po("PohxDateEnt"))))
            End If
            If h IsNot Nothing Then
                lines.Add(QuickViewLine("01", "01", 0, "Req Added: " & ShowDate(h("DateAdded")).PadRight(12) & "Deliver By: " & ShowDate(h("RequiredDeliveryDate"))))
            End If
            lines.Add(QuickViewLine("01", "01", 0, "Description: " & If(po IsNot Nothing, po("PohxDesc"), h("BoardDesc")).Trim))
            lines.Add(QuickViewLine("01", "01", 0, "Vendor: " & Fixed.Zero(vendorNo, 6) & " " & If(vendor Is Nothing, "", vendor("Name").Trim)))
            ' The address chosen (PohxVeAddrNo, or RemoteVeAddrNo before a PO): an additional one, else the vendor's own (00).
            Dim addrNo As String = If(po IsNot Nothing, po("PohxVeAddrNo"), h("RemoteVeAddrNo"))
            Dim other As StoreRow = DataStore.Find("vendor_address", Function(x) Same(x("District"), district) AndAlso Same(x("VendorNo"), vendorNo) AndAlso Same(x("AddressNo"), addrNo))
            If other IsNot Nothing Then
                For Each a As String In {other("Name"), other("Address1"), other("Address2"), other("Address3"),
                                         (other("City").Trim & " " & other("State").Trim & " " & other("Zip").Trim)}
                    If a.Trim <> "" Then lines.Add(QuickViewLine("01", "01", 0, "        " & a.Trim))
                Next
            ElseIf vendor IsNot Nothing Then
                For Each a As String In {vendor("Addr1"), vendor("Addr2"), vendor("Addr3"),
                                         (vendor("City").Trim & " " & vendor("State").Trim & " " & vendor("Zip").Trim)}
                    If a.Trim <> "" Then lines.Add(QuickViewLine("01", "01", 0, "        " & a.Trim))
                Next
            End If
            If h IsNot Nothing Then
                Dim site As StoreRow = DataStore.Find("location", Function(x) Same(x("District"), district) AndAlso Same(x("No"), h("Site")))
                lines.Add(QuickViewLine("01", "07", 0, "Ship To: " & h("Site").Trim & " " & If(site Is Nothing, "", site("Name").Trim)))
                lines.Add(QuickViewLine("01", "01", 0, "Requested By: " & h("Requestor").Trim))
            End If

            Dim amountAt As Integer = lines.Count

            'The requisition's beginning (F) and end (L) messages
            If h IsNot Nothing Then
                For Each m As StoreRow In DataStore.FindAll("po_req_msg", Function(x) Same(x("RefDist"), district) AndAlso Same(x("RefYear"), year) AndAlso Same(x("PrNo"), prNo)).
                                              OrderBy(Function(x) x("Kind").Trim).ThenBy(Function(x) x("SeqNo").Trim)
                    Dim level As String = If(m("Kind").Trim.ToUpper = "L", "E", "B")
                    lines.Add(QuickViewLine("01", "02", 0, Fixed.Left(m("MsgId").Trim, 6) & " " & level))
                    Dim msg As StoreRow = DataStore.Find("d_msg_library", Function(x) Same(x("District"), district) AndAlso Same(x("MsgId"), m("MsgId")))
                    If msg Is Nothing Then Continue For
                    For Each t As String In msg("Text").Split(ControlChars.Lf)
                        lines.Add(QuickViewLine("01", "03", 0, Fixed.Left(m("MsgId").Trim, 6) & " " & level & " " & t.TrimEnd))
                    Next
                Next
            End If

            'Items
            Dim total As Decimal = 0D
            If h IsNot Nothing Then
                Dim items As List(Of StoreRow) = DataStore.FindAll("po_req_item", Function(x) Same(x("RefDist"), district) AndAlso Same(x("RefYear"), year) AndAlso Same(x("PrNo"), prNo) AndAlso
                                                                              x("Status").Trim.ToUpper <> ChgHandlers.DeletedItem)
                If items.Count > 0 Then lines.Add(QuickViewLine("02", "00", 0, "Line      Quantity  Unit        Price        Amount"))
                For Each i As StoreRow In items.OrderBy(Function(x) x("LineNo").Trim)
                    Dim amount As Decimal = i.Dec("Quantity") * i.Dec("Price") - i.Dec("DiscountAmt")
                    total += amount
                    Dim line As Integer = i.Int("LineNo")
                    lines.Add(QuickViewLine("02", "01", line, Fixed.Zero(line, 4) & "  " & Fixed.Right(i.Dec("Quantity").ToString("0.##", Inv), 12) & "  " &
                                                             Fixed.Left(i("UnitIssue").Trim, 4) & Fixed.Right(Money(i.Dec("Price")), 13) & Fixed.Right(Money(amount), 14)))
                    For Each d As StoreRow In DataStore.FindAll("po_req_desc", Function(x) Same(x("RefDist"), district) AndAlso Same(x("RefYear"), year) AndAlso
                                                                                     Same(x("PrNo"), prNo) AndAlso Same(x("LineNo"), i("LineNo"))).OrderBy(Function(x) x("Seq").Trim)
                        lines.Add(QuickViewLine("02", "03", line, "      " & d("Desc").Trim))
                    Next
                Next
            End If

            'Account lines: the PO's, else the requisition's
            Dim accounts As New List(Of String)
            If po IsNot Nothing Then
                Dim poTotal As Decimal = 0D
                For Each d As StoreRow In DataStore.FindAll("po_detail", Function(x) Same(x("PohxDist"), district) AndAlso Same(x("PohxYear"), year) AndAlso Same(x("PohxNo"), po("PohxNo"))).
                                              OrderBy(Function(x) x("PodxAtLine").Trim)
                    poTotal += d.Dec("PodxAtAmt")
                    accounts.Add(Fixed.Zero(d("PodxAtLine"), 4) & "  " & Fixed.Left(d("PodxAtAcctclass").Trim, 30) & Fixed.Right(Money(d.Dec("PodxAtAmt")), 14) & "  " & d("PodxAtStat").Trim)
                Next
                If h Is Nothing Then total = poTotal
            Else
                For Each e As StoreRow In DataStore.FindAll("d_req_enc", Function(x) Same(x("RqeDist"), district) AndAlso Same(x("RqeYear"), year) AndAlso Same(x("RqeNo"), prNo)).
                                              OrderBy(Function(x) x("RqeSeqNo").Trim.PadLeft(4, "0"c))
                    accounts.Add(Fixed.Zero(e("RqeSeqNo"), 4) & "  " & Fixed.Left(e("RqeAcctclass").Trim, 30) & Fixed.Right(Money(e.Dec("RqeAmount")), 14))
                Next
            End If
            lines.Insert(amountAt, QuickViewLine("01", "01", 0, "Amount: " & Money(total)))
            If accounts.Count > 0 Then
                lines.Add(QuickViewLine("03", "00", 0, "Line  Account" & Space(25) & "        Amount  St"))
                For n As Integer = 0 To accounts.Count - 1
                    lines.Add(QuickViewLine("03", "01", n + 1, accounts(n)))
                Next
            End If

            reply.SendRecords(lines, QuickViewRecordSize)
        End Sub
#End Region

#Region "Profiles (12/04), absence (03/14), users (02/05)"
        ''' <summary>The user's USERSEC string of a security id (usersec.tsv), "" when none.</summary>
        Private Shared Function UserSecurity(ByVal userName As String, ByVal secId As String) As String
            Dim r As StoreRow = DataStore.Find("usersec", Function(x) Same(x("UserName"), userName) AndAlso Same(x("SecId"), secId))
            Return If(r Is Nothing, "", r("Value"))
        End Function

        ''' <summary>
        ''' 12/04: switch to one of the user's three purchasing profiles. Criteria: the profile
        ''' number (1-3). The profiles are in the user's GUIPURCH security (columns 5-9 profile 1;
        ''' 15 Y and 16-20 profile 2; 21 Y and 22-26 profile 3, five digits each). Reply: the
        ''' profile's five option digits, or an error when the profile is not enabled.
        ''' </summary>
        <ServerCommand("*", "12", "04")>
        Public Shared Sub SwitchProfile(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim profile As String = req.Crit(1, 1)
            Dim guipurch As String = UserSecurity(req.UserName, "GUIPURCH").PadRight(60)
            Dim settings As String = ""
            Dim enabled As Boolean = False
            Select Case profile
                Case "1"
                    settings = guipurch.Substring(4, 5)
                    enabled = True
                Case "2"
                    settings = guipurch.Substring(15, 5)
                    enabled = (guipurch.Substring(14, 1) = "Y")
                Case "3"
                    settings = guipurch.Substring(21, 5)
                    enabled = (guipurch.Substring(20, 1) = "Y")
            End Select
            If Not enabled OrElse Not settings.All(Function(c) Char.IsDigit(c)) Then
                reply.SendError("Profile " & profile & " is not set up for user " & req.UserName & ".")
                Return
            End If
            reply.SendRecords({settings}, 5)
        End Sub

        ''' <summary>
        ''' 03/14: the logged-on user's absence (route_users: Absent, AbsentNotify, AbsentEnds).
        ''' Criteria: 1 "Y" = update, district 2-3, absent 12 (Y/N), notify 13 (Y/N), end date 14-23
        ''' (MM/DD/YYYY, blank = none). Reply to a read: absent (1), notify (1), end date (10,
        ''' MM/dd/yyyy); to an update: the stored values the same way.
        ''' </summary>
        <ServerCommand("*", "03", "14")>
        Public Shared Sub Absence(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(2, 2)
            Dim u As StoreRow = RouteUser(district, req.UserName)
            If u Is Nothing Then
                reply.SendError("User " & req.UserName & " does not take part in routing in district " & district & ".")
                Return
            End If
            If req.Crit(1, 1) = "Y" Then
                Dim absent As String = req.Crit(12, 1).ToUpper
                Dim notify As String = req.Crit(13, 1).ToUpper
                Dim endText As String = req.Crit(14, 10)
                Dim ends As Date
                If (absent <> "Y" AndAlso absent <> "N") OrElse (notify <> "Y" AndAlso notify <> "N") Then
                    reply.SendError("Absent and Notify must be Y or N.")
                    Return
                End If
                If endText <> "" AndAlso Not Date.TryParseExact(endText, "MM/dd/yyyy", Inv, DateTimeStyles.None, ends) Then
                    reply.SendError("The end date " & endText & " is not a date.")
                    Return
                End If
                If absent = "N" AndAlso endText <> "" Then
                    reply.SendError("An End Date cannot be entered if the Absent value is No.")
                    Return
                End If
                DataStore.Update("route_users", Function(x) x Is u, Sub(x)
                                                                        x("Absent") = absent
                                                                        x("AbsentNotify") = notify
                                                                        x("AbsentEnds") = If(endText = "", "", ends.ToString("yyyyMMdd", Inv))
                                                                    End Sub)
            End If
            reply.SendRecords({Fixed.Left(u("Absent").Trim, 1) & Fixed.Left(u("AbsentNotify").Trim, 1) & Fixed.Left(ShowDate(u("AbsentEnds")), 10)}, 12)
        End Sub

        ''' <summary>
        ''' 02/05 (GLRQCM): the users who take part in routing in the district (View Users Queues).
        ''' Criteria: district (2). Reply: 48-character records: district (2), user (16), name (30).
        ''' </summary>
        <ServerCommand("GLRQCM", "02", "05")>
        Public Shared Sub GetRoutingUsers(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim records As New List(Of String)
            For Each u As StoreRow In DataStore.FindAll("route_users", Function(x) Same(x("District"), district)).OrderBy(Function(x) x("UserName").Trim)
                records.Add(Fixed.Zero(district, 2) & Fixed.Left(u("UserName").Trim, 16) & Fixed.Left(u("FullName").Trim, 30))
            Next
            reply.SendRecords(records, 48)
        End Sub
#End Region

#Region "Pseudo codes (18/03) and the CSSF option (10/03)"
        ''' <summary>
        ''' 18/03 (GLD): the account a pseudo code stands for (pseudo_codes.tsv). Criteria: district
        ''' (2), year (2), pseudo code (12). Reply: one message (status 03, the end the caller waits
        ''' for) of the criteria (16), 7 blanks, the account's length (4) and the account (50); only
        ''' the status when the code is not stored or its account is not an active account of the
        ''' year.
        ''' </summary>
        <ServerCommand("*", "18", "03")>
        Public Shared Sub ResolvePseudoCode(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim year As String = req.Crit(3, 2)
            Dim code As String = req.Crit(5, 12)
            Dim p As StoreRow = DataStore.Find("pseudo_codes", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso Same(x("PseudoCode"), code))
            Dim account As StoreRow = Nothing
            If p IsNot Nothing Then account = DataStore.Find("account", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso
                                                                             x("Account").Trim = p("Account").Trim AndAlso x("Status").Trim.ToUpper = "A")
            If account Is Nothing Then
                reply.Message("03", "", 0, 0)
                Return
            End If
            Dim acct As String = account("Account").Trim
            reply.Message("03", Fixed.Left(req.Crit(1, 16).PadRight(16), 16) & Space(7) & Fixed.Zero(acct.Length, 4) & Fixed.Left(acct, 50), 77, 1)
        End Sub

        ''' <summary>
        ''' 10/03 (AP): the CSSF option record (cssf_option.tsv): the range of GL objects whose
        ''' budget is not verified (GlBeg, GlEnd).
        ''' </summary>
        <ServerCommand("*", "10", "03")>
        Public Shared Sub GetCSSFOption(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.Rows("cssf_option")
                Dim o As New CSSF_OPTION("Initialize")
                o.GlBeg = r("GlBeg").Trim
                o.GlEnd = r("GlEnd").Trim
                records.Add(o.AsString(req.DataType))
            Next
            reply.SendRecords(records, CSSF_OPTION.GetSize(req.DataType))
        End Sub
#End Region

    End Class

End Namespace
