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
                                                              x("ReqNo").Trim <> "" AndAlso Same(x("ReqNo"), prNo)) IsNot Nothing
            Dim hasAccounts As Boolean = DataStore.Find("d_req_enc", Function(x) Same(x("RqeDist"), district) AndAlso Same(x("RqeYear"), year) AndAlso Same(x("RqeNo"), prNo)) IsNot Nothing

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
                If n < 0 Then Continue For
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

    End Class

End Namespace
