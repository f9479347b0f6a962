' Part of the application-server stand-in: the handlers of the routing, notes and attachment area. The
' route of a requisition (route.tsv: one row a step) moves with each command: an approval (03/06) moves
' it to its next step or, at the last step, approves it with a PO; a referral (03/07, 03/08) inserts the
' referred step; a re-route (03/09-03/12) replaces the remaining steps with a new series; the repair
' (03/16) sets a lost route waiting again. po_req_header.QueueCode repeats the waiting step's queue. Also
' the routing history (03/03), approvers (03/04) and change log (03/05), the search of List Waiting
' (05/19), the notes (06/01-06/03), the traditional attachments (07/01) and the attachments (14/01-14/05).
' See the API at the top of AppServer.vb; the tables are described in the header comments of
' stubs/data/<table>.tsv.
'
' Key18 (MainHandlers.RouteKey): District(2) Year(2) PrNo(6) Series(4) Seq(2) Suffix(2).

Imports System.Globalization
Imports System.Text
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.AppServer

    Public NotInheritable Class RouteHandlers

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        ''' <summary>One character a byte (ISO-8859-1): how file contents travel in the records.</summary>
        Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

        Private Sub New()
        End Sub

#Region "Helpers"
        Private Shared Function Same(ByVal a As String, ByVal b As String) As Boolean
            Return MainHandlers.Same(a, b)
        End Function

        ''' <summary>The district's application date (districts.AppDate), else today, with the time of now.</summary>
        Private Shared Function AppNow(ByVal district As String) As Date
            Dim d As StoreRow = DataStore.Find("districts", Function(x) Same(x("District"), district))
            Dim day As Date
            If d IsNot Nothing AndAlso Date.TryParseExact(d("AppDate").Trim, "yyyyMMdd", Inv, DateTimeStyles.None, day) Then
                Return day.Add(Date.Now.TimeOfDay)
            End If
            Return Date.Now
        End Function

        Private Shared Function Ymd(ByVal d As Date) As String
            Return d.ToString("yyyyMMdd", Inv)
        End Function

        Private Shared Function Hms(ByVal d As Date) As String
            Return d.ToString("HHmmss", Inv)
        End Function

        ''' <summary>A stored HHMMSS time as HH:MM:SS ("" when blank).</summary>
        Private Shared Function ShowTime(ByVal hhmmss As String) As String
            Dim t As String = If(hhmmss, "").Trim
            If t.Length < 4 Then Return ""
            t = t.PadRight(6, "0"c)
            Return t.Substring(0, 2) & ":" & t.Substring(2, 2) & ":" & t.Substring(4, 2)
        End Function

        Private Shared Function ParseShownDate(ByVal mmddyyyy As String) As Date?
            Dim d As Date
            If Date.TryParseExact(If(mmddyyyy, "").Trim, "MM/dd/yyyy", Inv, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function

        ''' <summary>The parts of a Key18.</summary>
        Private Class StepKey
            Public District, Year, PrNo, Series, Seq, Suffix As String

            Public Sub New(ByVal key As String)
                key = If(key, "").PadRight(18)
                District = key.Substring(0, 2).Trim
                Year = key.Substring(2, 2).Trim
                PrNo = key.Substring(4, 6).Trim
                Series = key.Substring(10, 4).Trim
                Seq = key.Substring(14, 2).Trim
                Suffix = key.Substring(16, 2).Trim
            End Sub
        End Class

        Private Shared Function StepOrder(ByVal r As StoreRow) As Long
            Return CLng(r.Int("Series")) * 1000000L + CLng(r.Int("Seq")) * 1000L + r.Int("Suffix")
        End Function

        ''' <summary>The route rows of a requisition in step order (series, sequence, suffix).</summary>
        Public Shared Function RouteOf(ByVal district As String, ByVal year As String, ByVal prNo As String) As List(Of StoreRow)
            Return DataStore.FindAll("route", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso Same(x("PrNo"), prNo)).
                OrderBy(Function(x) StepOrder(x)).ToList
        End Function

        Private Shared Function FindStep(ByVal k As StepKey) As StoreRow
            Return RouteOf(k.District, k.Year, k.PrNo).FirstOrDefault(
                Function(x) Same(x("Series"), k.Series) AndAlso Same(x("Seq"), k.Seq) AndAlso Same(x("Suffix"), k.Suffix))
        End Function

        Private Shared Function Header(ByVal district As String, ByVal year As String, ByVal prNo As String) As StoreRow
            Return DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), year) AndAlso Same(x("PrNo"), prNo))
        End Function

        Private Shared Function QueueRow(ByVal district As String, ByVal queue As String) As StoreRow
            Return DataStore.Find("m_req_queue", Function(x) Same(x("District"), district) AndAlso Same(x("RqqeQueue"), queue))
        End Function

        Private Shared Function QueueName(ByVal district As String, ByVal queue As String) As String
            Dim q As StoreRow = QueueRow(district, queue)
            Return If(q Is Nothing, "", q("RqqeName").Trim)
        End Function

        ''' <summary>Keeps po_req_header.QueueCode equal to the waiting step's queue ("" when none waits).</summary>
        Private Shared Sub SetQueueCode(ByVal district As String, ByVal year As String, ByVal prNo As String, ByVal queue As String)
            DataStore.Update("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), year) AndAlso Same(x("PrNo"), prNo),
                             Sub(x) x("QueueCode") = queue)
        End Sub

        Private Shared Sub SetWaiting(ByVal stepRow As StoreRow, ByVal now As Date)
            stepRow("Status") = "W"
            stepRow("WaitDate") = Ymd(now)
            stepRow("WaitTime") = Hms(now)
        End Sub

        ''' <summary>The comment lines of a request: a two-digit count at countPos, then lines of 50 (at most 10).</summary>
        Private Shared Function CommentLines(ByVal req As ServerRequest, ByVal countPos As Integer, ByVal firstPos As Integer) As List(Of String)
            Dim lines As New List(Of String)
            Dim count As Integer
            Integer.TryParse(req.Crit(countPos, 2), count)
            For i As Integer = 0 To Math.Min(count, 10) - 1
                If firstPos + i * 50 > req.Criteria.Length Then Exit For
                lines.Add(Mid(req.Criteria, firstPos + i * 50, 50).TrimEnd)
            Next
            Return lines
        End Function

        ''' <summary>Adds comment lines to a step's Comment (lines separated by a line feed).</summary>
        Private Shared Sub AddComment(ByVal stepRow As StoreRow, ByVal lines As List(Of String))
            If lines.Count = 0 Then Exit Sub
            Dim text As String = String.Join(vbLf, lines)
            If stepRow("Comment").Trim = "" Then
                stepRow("Comment") = text
            Else
                stepRow("Comment") = stepRow("Comment") & vbLf & text
            End If
        End Sub

        ''' <summary>A step's Comment as lines of at most 50 characters (at most 10).</summary>
        Private Shared Function StoredCommentLines(ByVal stepRow As StoreRow) As List(Of String)
            Dim lines As New List(Of String)
            For Each l As String In stepRow("Comment").Split(ControlChars.Lf)
                Dim rest As String = l.TrimEnd
                If rest = "" Then Continue For
                Do
                    lines.Add(If(rest.Length > 50, rest.Substring(0, 50), rest))
                    rest = If(rest.Length > 50, rest.Substring(50), "")
                Loop While rest <> ""
            Next
            Return lines.Take(10).ToList
        End Function
#End Region

#Region "Approval (03/06)"
        ''' <summary>
        ''' The PO of a requisition approved at its last step: the number given (manualPO), else the
        ''' district's next PO number when it numbers POs automatically. Returns the number, or ""
        ''' with the reason in errorText.
        ''' </summary>
        Private Shared Function AssignPO(ByVal h As StoreRow, ByVal manualPO As String, ByVal userName As String, ByRef errorText As String) As String
            errorText = ""
            Dim district As String = h("RefDist").Trim
            Dim year As String = h("PrRefYear").Trim
            Dim poNo As String
            If manualPO.Trim <> "" Then
                If Not manualPO.Trim.All(Function(c) Char.IsDigit(c)) Then
                    errorText = "Error: The PO number " & manualPO.Trim & " is not a number"
                    Return ""
                End If
                poNo = Fixed.Zero(manualPO, 6)
                If POHandlers.POHeaderRow(district, year, poNo) IsNot Nothing Then
                    errorText = "Error: Manually selected PO Number is already in use (" & poNo & ")"
                    Return ""
                End If
            ElseIf POHandlers.AutoNumbersPOs(district, year) Then
                poNo = POHandlers.NextPONumber(district, year)
            Else
                errorText = "Error: Could not automatically assign PO number for requisition " & h("PrNo").Trim
                Return ""
            End If
            POHandlers.WritePO(h, poNo, userName)
            Return poNo
        End Function

        ''' <summary>
        ''' Approves the waiting step of Key18 with the comment lines: the requisition moves to its next
        ''' step (a referred step goes back to the step that referred it), or at the last step it is
        ''' approved with a PO (manualPO, else the district's next number). Returns "" or the error text;
        ''' nextQueue is the queue it waits in now, poNo the PO when it was approved.
        ''' </summary>
        Public Shared Function ApproveStep(ByVal key18 As String, ByVal comments As List(Of String), ByVal manualPO As String,
                                           ByVal userName As String, ByRef nextQueue As String, ByRef poNo As String) As String
            nextQueue = ""
            poNo = ""
            Dim k As New StepKey(key18)
            Dim stepRow As StoreRow = FindStep(k)
            If stepRow Is Nothing OrElse stepRow("Status").Trim.ToUpper <> "W" Then
                Return "Requisition " & k.PrNo & " is not waiting for approval at this step."
            End If
            Dim h As StoreRow = Header(k.District, k.Year, k.PrNo)
            If h Is Nothing Then Return "Requisition " & k.PrNo & " was not found."
            Dim queue As StoreRow = QueueRow(k.District, stepRow("Queue"))
            Dim hasAccounts As Boolean = DataStore.Find("d_req_enc", Function(x) Same(x("RqeDist"), k.District) AndAlso Same(x("RqeYear"), k.Year) AndAlso Same(x("RqeNo"), k.PrNo)) IsNot Nothing
            If Not hasAccounts AndAlso (queue Is Nothing OrElse queue("ApproveWOAccts").Trim.ToUpper <> "Y") Then
                Return "Requisition " & k.PrNo & " has no accounts: queue " & stepRow("Queue").Trim & " cannot approve it without accounts."
            End If

            Dim now As Date = AppNow(k.District)
            Dim nextStep As StoreRow = NextStepOf(stepRow)
            If nextStep Is Nothing Then
                Dim errorText As String = ""
                poNo = AssignPO(h, manualPO, userName, errorText)
                If poNo = "" Then Return errorText
            End If
            nextQueue = Advance(stepRow, nextStep, comments, userName, now)
            Return ""
        End Function

        ''' <summary>The step that waits after stepRow is approved (a referred step goes back to the step that referred it); Nothing after the last.</summary>
        Private Shared Function NextStepOf(ByVal stepRow As StoreRow) As StoreRow
            Dim route As List(Of StoreRow) = RouteOf(stepRow("District"), stepRow("Year"), stepRow("PrNo"))
            If stepRow("Referred").Trim.ToUpper = "Y" Then
                Return route.FirstOrDefault(Function(x) Same(x("Series"), stepRow("Series")) AndAlso Same(x("Seq"), stepRow("Seq")) AndAlso x.Int("Suffix") = 0)
            End If
            Return route.FirstOrDefault(Function(x) Same(x("Series"), stepRow("Series")) AndAlso x("Status").Trim.ToUpper = "P" AndAlso StepOrder(x) > StepOrder(stepRow))
        End Function

        ''' <summary>Marks stepRow approved and sets nextStep waiting (none after the last); returns the queue it waits in now ("" when none).</summary>
        Private Shared Function Advance(ByVal stepRow As StoreRow, ByVal nextStep As StoreRow, ByVal comments As List(Of String), ByVal userName As String, ByVal now As Date) As String
            Dim nextQueue As String = ""
            stepRow("Status") = "A"
            stepRow("ActionUser") = userName
            stepRow("ActionDate") = Ymd(now)
            stepRow("ActionTime") = Hms(now)
            AddComment(stepRow, comments)
            If nextStep IsNot Nothing Then
                SetWaiting(nextStep, now)
                If stepRow("Referred").Trim.ToUpper = "Y" Then nextStep("ReferredBack") = "Y"
                nextQueue = nextStep("Queue").Trim
            End If
            DataStore.Save("route")
            SetQueueCode(stepRow("District"), stepRow("Year"), stepRow("PrNo"), nextQueue)
            Return nextQueue
        End Function

        ''' <summary>
        ''' For callers that make the PO themselves (assign PO from the queue): approves the waiting
        ''' step of the requisition with the comment lines and moves the route on, or ends it after the
        ''' last step. Returns "" or the error text; nextQueue is the queue it waits in now ("" when none).
        ''' </summary>
        Public Shared Function ApproveWaitingStep(ByVal district As String, ByVal year As String, ByVal prNo As String, ByVal comments As List(Of String),
                                                  ByVal userName As String, ByRef nextQueue As String) As String
            nextQueue = ""
            Dim stepRow As StoreRow = RouteOf(district, year, prNo).FirstOrDefault(Function(x) x("Status").Trim.ToUpper = "W")
            If stepRow Is Nothing Then Return "Requisition " & prNo & " is not waiting for approval."
            nextQueue = Advance(stepRow, NextStepOf(stepRow), If(comments, New List(Of String)), userName, AppNow(district))
            Return ""
        End Function

        ''' <summary>
        ''' 03/06: approve the waiting step. Criteria: Key18 (1-18), PO-assign flag (19), "Y" at 28 with the
        ''' PO number at 29-34 when the user entered one, comment count (35-36), comments from 37 (50 each).
        ''' Reply: one 51-character record: Key18, the queue it waits in now (19-30, blank when approved),
        ''' W (moved on) or A (approved) at 31, the PO at 46-51; or 04 with the reason (starting "Error:
        ''' Could not automatically assign PO number" when the PO needs a number from the user).
        ''' </summary>
        <ServerCommand("*", "03", "06")>
        Public Shared Sub Approve(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key18 As String = Mid(req.Criteria.PadRight(18), 1, 18)
            Dim manualPO As String = If(req.Crit(28, 1) = "Y", req.Crit(29, 6), "")
            Dim nextQueue As String = "", poNo As String = ""
            Dim errorText As String = ApproveStep(key18, CommentLines(req, 35, 37), manualPO, req.UserName, nextQueue, poNo)
            If errorText <> "" Then
                reply.SendError(errorText)
                Return
            End If
            Dim record As String = key18 & Fixed.Left(nextQueue, 12) & If(nextQueue = "", "A", "W") & Space(14) & Fixed.Left(poNo, 6)
            reply.SendRecords({record}, record.Length)
        End Sub
#End Region

#Region "Referral (03/07, 03/08)"
        ''' <summary>The earlier approved main steps of the waiting step's series: the queues it may be referred to.</summary>
        Private Shared Function ReferralQueues(ByVal stepRow As StoreRow, ByVal route As List(Of StoreRow)) As List(Of StoreRow)
            Return route.Where(Function(x) Same(x("Series"), stepRow("Series")) AndAlso x.Int("Suffix") = 0 AndAlso x.Int("Seq") < stepRow.Int("Seq") AndAlso
                                   x("Status").Trim.ToUpper = "A").ToList
        End Function

        ''' <summary>The waiting step of a referral request, or the reason it can't be referred.</summary>
        Private Shared Function ReferableStep(ByVal k As StepKey, ByVal referredFlag As String, ByRef errorText As String) As StoreRow
            Dim stepRow As StoreRow = FindStep(k)
            If stepRow Is Nothing OrElse stepRow("Status").Trim.ToUpper <> "W" Then
                errorText = "Requisition " & k.PrNo & " is not waiting at this step."
                Return Nothing
            End If
            If referredFlag.Trim.ToUpper = "Y" OrElse stepRow("Referred").Trim.ToUpper = "Y" Then
                errorText = "Requisition " & k.PrNo & " was referred to queue " & stepRow("Queue").Trim & " by queue " & stepRow("RefQueue").Trim &
                            ": approve it to send it back."
                Return Nothing
            End If
            If ReferralQueues(stepRow, RouteOf(k.District, k.Year, k.PrNo)).Count = 0 Then
                errorText = "Requisition " & k.PrNo & " has no earlier approval step to refer it to."
                Return Nothing
            End If
            errorText = ""
            Return stepRow
        End Function

        ''' <summary>
        ''' 03/07: the queues the waiting step may refer the requisition to (the queues of its earlier
        ''' approved steps). Criteria: Key18, referred flag of the queue row (19). Reply: 64-character
        ''' records: sequence (2), queue (12), queue name (30).
        ''' </summary>
        <ServerCommand("*", "03", "07")>
        Public Shared Sub ReferralList(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As New StepKey(Mid(req.Criteria.PadRight(18), 1, 18))
            Dim errorText As String = ""
            Dim stepRow As StoreRow = ReferableStep(k, req.Crit(19, 1), errorText)
            If stepRow Is Nothing Then
                reply.SendError(errorText)
                Return
            End If
            Dim records As New List(Of String)
            For Each r As StoreRow In ReferralQueues(stepRow, RouteOf(k.District, k.Year, k.PrNo))
                records.Add(Fixed.Zero(r("Seq"), 2) & Fixed.Left(r("Queue").Trim, 12) & Fixed.Left(QueueName(k.District, r("Queue")), 30))
            Next
            reply.SendRecords(records, 64)
        End Sub

        ''' <summary>
        ''' 03/08: refer the requisition: a step (same series and sequence, next suffix) waits at the
        ''' picked queue, the referring step goes back to pending with the comments. Criteria: Key18,
        ''' picked sequence (19-20) and queue (21-32), comment count (41-42), comments from 43. Reply: one
        ''' record: the new step's Key18 and its queue (12).
        ''' </summary>
        <ServerCommand("*", "03", "08")>
        Public Shared Sub Refer(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As New StepKey(Mid(req.Criteria.PadRight(18), 1, 18))
            Dim errorText As String = ""
            Dim stepRow As StoreRow = ReferableStep(k, "", errorText)
            If stepRow Is Nothing Then
                reply.SendError(errorText)
                Return
            End If
            Dim route As List(Of StoreRow) = RouteOf(k.District, k.Year, k.PrNo)
            Dim seq As String = req.Crit(19, 2)
            Dim queue As String = req.Crit(21, 12)
            Dim target As StoreRow = ReferralQueues(stepRow, route).FirstOrDefault(Function(x) Same(x("Seq"), seq) AndAlso Same(x("Queue"), queue))
            If target Is Nothing Then
                reply.SendError("Queue " & queue & " is not an earlier approval step of requisition " & k.PrNo & ".")
                Return
            End If
            Dim now As Date = AppNow(k.District)
            Dim suffix As Integer = route.Where(Function(x) Same(x("Series"), stepRow("Series")) AndAlso Same(x("Seq"), stepRow("Seq"))).Max(Function(x) x.Int("Suffix")) + 1
            Dim referred As StoreRow = DataStore.NewRow("route")
            referred("District") = stepRow("District")
            referred("Year") = stepRow("Year")
            referred("PrNo") = stepRow("PrNo")
            referred("Series") = stepRow("Series")
            referred("Seq") = stepRow("Seq")
            referred("Suffix") = Fixed.Zero(suffix, 2)
            referred("Queue") = target("Queue").Trim
            referred("Referred") = "Y"
            referred("ReferredBack") = "N"
            referred("RefQueue") = stepRow("Queue").Trim
            referred("RefSeq") = Fixed.Zero(target("Seq"), 2)
            referred("Rule") = stepRow("Rule")
            SetWaiting(referred, now)
            stepRow("Status") = "P"
            stepRow("ReferredBack") = "N"
            AddComment(stepRow, CommentLines(req, 41, 43))
            DataStore.Add("route", referred)
            SetQueueCode(k.District, k.Year, k.PrNo, referred("Queue"))
            reply.SendRecords({MainHandlers.RouteKey(referred) & Fixed.Left(referred("Queue"), 12)}, 30)
        End Sub
#End Region

#Region "Re-route (03/09 - 03/12)"
        ''' <summary>The waiting step of Key18's series, or Nothing.</summary>
        Private Shared Function WaitingStep(ByVal k As StepKey) As StoreRow
            Return RouteOf(k.District, k.Year, k.PrNo).FirstOrDefault(Function(x) Same(x("Series"), k.Series) AndAlso x("Status").Trim.ToUpper = "W")
        End Function

        ''' <summary>
        ''' 03/09: the steps of the waiting step's series with the actions each allows (R replace the
        ''' step and the rest, B insert before, A insert after; none for approved steps). Criteria:
        ''' Key18. Reply: 69-character records: sequence (2), suffix (2), queue (12), queue name (30),
        ''' actions (3).
        ''' </summary>
        <ServerCommand("*", "03", "09")>
        Public Shared Sub ReRouteActions(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As New StepKey(Mid(req.Criteria.PadRight(18), 1, 18))
            Dim stepRow As StoreRow = FindStep(k)
            If stepRow Is Nothing OrElse stepRow("Status").Trim.ToUpper <> "W" Then
                reply.SendError("Requisition " & k.PrNo & " is not waiting at this step.")
                Return
            End If
            Dim records As New List(Of String)
            For Each r As StoreRow In RouteOf(k.District, k.Year, k.PrNo).Where(Function(x) Same(x("Series"), k.Series) AndAlso x("Status").Trim.ToUpper <> "X")
                Dim actions As String = If(r("Status").Trim.ToUpper = "A", "", "RBA")
                records.Add(Fixed.Zero(r("Seq"), 2) & Fixed.Zero(r("Suffix"), 2) & Fixed.Left(r("Queue").Trim, 12) &
                            Fixed.Left(QueueName(k.District, r("Queue")), 30) & Fixed.Left(actions, 3))
            Next
            reply.SendRecords(records, 69)
        End Sub

        ''' <summary>The routing groups of a district with their queues in order (req_route_group.tsv).</summary>
        Private Shared Function Routes(ByVal district As String) As Dictionary(Of String, List(Of String))
            Dim result As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            For Each r As StoreRow In DataStore.FindAll("req_route_group", Function(x) Same(x("District"), district)).OrderBy(Function(x) x.Int("Seq"))
                Dim group As String = r("Group").Trim
                If Not result.ContainsKey(group) Then result(group) = New List(Of String)
                result(group).Add(r("Queue").Trim)
            Next
            Return result
        End Function

        ''' <summary>
        ''' 03/10: the routes a requisition may be re-routed through (the district's routing groups).
        ''' Criteria: Key18. Reply: 62-character records: route (12), description (30: its queues).
        ''' </summary>
        <ServerCommand("*", "03", "10")>
        Public Shared Sub ValidRoutes(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As New StepKey(Mid(req.Criteria.PadRight(18), 1, 18))
            Dim records As New List(Of String)
            For Each kv As KeyValuePair(Of String, List(Of String)) In Routes(k.District)
                records.Add(Fixed.Left(kv.Key, 12) & Fixed.Left(String.Join(" > ", kv.Value), 30))
            Next
            reply.SendRecords(records, 62)
        End Sub

        ''' <summary>
        ''' 03/11: the queues a requisition may be re-routed to (the district's queues). Criteria: Key18.
        ''' Reply: 62-character records: queue (12), name (30).
        ''' </summary>
        <ServerCommand("*", "03", "11")>
        Public Shared Sub ValidQueues(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As New StepKey(Mid(req.Criteria.PadRight(18), 1, 18))
            Dim records As New List(Of String)
            For Each q As StoreRow In DataStore.FindAll("m_req_queue", Function(x) Same(x("District"), k.District))
                records.Add(Fixed.Left(q("RqqeQueue").Trim, 12) & Fixed.Left(q("RqqeName").Trim, 30))
            Next
            reply.SendRecords(records, 62)
        End Sub

        ''' <summary>
        ''' 03/12: re-route. Criteria: Key18's first 14 (requisition and series), the picked step's
        ''' sequence (15-16) and suffix (17-18), action (28-29: IB insert before, IA insert after, R
        ''' replace the step and the rest), Q (queues) or R (routes) at 30, code count (31-32), codes
        ''' (33-632, 12 each), comment count (633-634), comments (635-1134). The steps not yet approved
        ''' become history (X, the waiting one with the comments) and a new series holds the new
        ''' remaining route, its first step waiting. Reply: one record: the new waiting step's Key18 and queue.
        ''' </summary>
        <ServerCommand("*", "03", "12")>
        Public Shared Sub ReRoute(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As New StepKey(Mid(req.Criteria.PadRight(18), 1, 14) & "0000")
            Dim seq As String = req.Crit(15, 2), suffix As String = req.Crit(17, 2)
            Dim action As String = req.Crit(28, 2).ToUpper
            Dim mode As String = req.Crit(30, 1).ToUpper
            Dim waiting As StoreRow = WaitingStep(k)
            If waiting Is Nothing Then
                reply.SendError("Requisition " & k.PrNo & " is not waiting in this route.")
                Return
            End If
            Dim route As List(Of StoreRow) = RouteOf(k.District, k.Year, k.PrNo)
            Dim remaining As List(Of StoreRow) = route.Where(Function(x) Same(x("Series"), k.Series) AndAlso
                                                                 (x("Status").Trim.ToUpper = "W" OrElse x("Status").Trim.ToUpper = "P")).ToList
            Dim picked As Integer = remaining.FindIndex(Function(x) Same(x("Seq"), seq) AndAlso Same(x("Suffix"), suffix))
            If picked < 0 Then
                reply.SendError("Step " & seq & "/" & suffix & " of requisition " & k.PrNo & " can't be re-routed: it is approved or not in the route.")
                Return
            End If

            ' The new steps: queues, or the queues of the routes named.
            Dim count As Integer
            Integer.TryParse(req.Crit(31, 2), count)
            Dim newSteps As New List(Of KeyValuePair(Of String, String))    ' queue, rule
            Dim routeList As Dictionary(Of String, List(Of String)) = Routes(k.District)
            For i As Integer = 0 To Math.Min(count, 50) - 1
                Dim code As String = req.Crit(33 + i * 12, 12)
                If code = "" Then Continue For
                If mode = "R" Then
                    If Not routeList.ContainsKey(code) Then
                        reply.SendError("Route " & code & " is not a route of district " & k.District & ".")
                        Return
                    End If
                    For Each q As String In routeList(code)
                        newSteps.Add(New KeyValuePair(Of String, String)(q, code))
                    Next
                Else
                    If QueueRow(k.District, code) Is Nothing Then
                        reply.SendError("Queue " & code & " is not a routing queue of district " & k.District & ".")
                        Return
                    End If
                    newSteps.Add(New KeyValuePair(Of String, String)(QueueRow(k.District, code)("RqqeQueue").Trim, "REROUTE"))
                End If
            Next
            If newSteps.Count = 0 Then
                reply.SendError("No route or queue was given to re-route requisition " & k.PrNo & " to.")
                Return
            End If

            Dim kept As Func(Of StoreRow, KeyValuePair(Of String, String)) = Function(x) New KeyValuePair(Of String, String)(x("Queue").Trim, x("Rule"))
            Dim newRoute As New List(Of KeyValuePair(Of String, String))
            Select Case action
                Case "IB"
                    newRoute.AddRange(remaining.Take(picked).Select(kept))
                    newRoute.AddRange(newSteps)
                    newRoute.AddRange(remaining.Skip(picked).Select(kept))
                Case "IA"
                    newRoute.AddRange(remaining.Take(picked + 1).Select(kept))
                    newRoute.AddRange(newSteps)
                    newRoute.AddRange(remaining.Skip(picked + 1).Select(kept))
                Case Else
                    newRoute.AddRange(remaining.Take(picked).Select(kept))
                    newRoute.AddRange(newSteps)
            End Select

            Dim now As Date = AppNow(k.District)
            Dim newSeries As Integer = route.Max(Function(x) x.Int("Series")) + 1
            For Each r As StoreRow In remaining
                r("Status") = "X"
            Next
            waiting("ActionUser") = req.UserName
            waiting("ActionDate") = Ymd(now)
            waiting("ActionTime") = Hms(now)
            AddComment(waiting, CommentLines(req, 633, 635))
            Dim first As StoreRow = Nothing
            For i As Integer = 0 To newRoute.Count - 1
                Dim r As StoreRow = DataStore.NewRow("route")
                r("District") = waiting("District")
                r("Year") = waiting("Year")
                r("PrNo") = waiting("PrNo")
                r("Series") = Fixed.Zero(newSeries, 2)
                r("Seq") = Fixed.Zero(i + 1, 2)
                r("Suffix") = "00"
                r("Queue") = newRoute(i).Key
                r("Rule") = newRoute(i).Value
                r("Status") = "P"
                r("Referred") = "N"
                r("ReferredBack") = "N"
                If i = 0 Then
                    SetWaiting(r, now)
                    first = r
                End If
                DataStore.Rows("route").Add(r)
            Next
            DataStore.Save("route")
            SetQueueCode(k.District, k.Year, k.PrNo, first("Queue"))
            reply.SendRecords({MainHandlers.RouteKey(first) & Fixed.Left(first("Queue"), 12)}, 30)
        End Sub
#End Region

#Region "Repair lost route (03/16)"
        ''' <summary>
        ''' What repairs a lost route: the step to set waiting (the first pending one, fix type W; with
        ''' none, the last approved one, fix type L). Nothing with the reason when the route is not lost.
        ''' </summary>
        Private Shared Function LostStep(ByVal district As String, ByVal year As String, ByVal prNo As String, ByRef fixType As String, ByRef errorText As String) As StoreRow
            Dim h As StoreRow = Header(district, year, prNo)
            If h Is Nothing Then
                errorText = "Requisition " & prNo & " was not found."
                Return Nothing
            End If
            If h("RemoteReqStatus").Trim.ToUpper = "X" Then
                errorText = "Requisition " & prNo & " is cancelled."
                Return Nothing
            End If
            If h("PoNo").Trim <> "" Then
                errorText = "Requisition " & prNo & " is approved (PO " & h("PoNo").Trim & ")."
                Return Nothing
            End If
            Dim route As List(Of StoreRow) = RouteOf(district, year, prNo).Where(Function(x) x("Status").Trim.ToUpper <> "X").ToList
            If route.Count = 0 Then
                errorText = "Requisition " & prNo & " has no route."
                Return Nothing
            End If
            Dim waiting As StoreRow = route.FirstOrDefault(Function(x) x("Status").Trim.ToUpper = "W")
            If waiting IsNot Nothing Then
                errorText = "The route of requisition " & prNo & " is not lost: it waits in queue " & waiting("Queue").Trim & "."
                Return Nothing
            End If
            Dim lastSeries As Integer = route.Max(Function(x) x.Int("Series"))
            Dim pending As StoreRow = route.FirstOrDefault(Function(x) x.Int("Series") = lastSeries AndAlso x("Status").Trim.ToUpper = "P")
            errorText = ""
            If pending IsNot Nothing Then
                fixType = "W"
                Return pending
            End If
            fixType = "L"
            Return route.Last(Function(x) x.Int("Series") = lastSeries)
        End Function

        ''' <summary>
        ''' 03/16: verify (N at 14) or repair (Y) a lost route. Criteria: district (1-3), four-digit year
        ''' (4-7), requisition (8-13), flag (14); for the repair the series (15-16), sequence (17-18) and
        ''' suffix (19-20) the verify answered. Reply: one record: fix type (1), series (2-3), sequence
        ''' (4-5), suffix (6-7), queue (8-19); or 04 with the reason.
        ''' </summary>
        <ServerCommand("*", "03", "16")>
        Public Shared Sub RepairRoute(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim year As String = MainHandlers.Year2(req.Crit(4, 4))
            Dim prNo As String = req.Crit(8, 6)
            Dim fixType As String = "", errorText As String = ""
            Dim stepRow As StoreRow = LostStep(district, year, prNo, fixType, errorText)
            If stepRow Is Nothing Then
                reply.SendError(errorText)
                Return
            End If
            If req.Crit(14, 1).ToUpper = "Y" Then
                If Not (Same(stepRow("Series"), req.Crit(15, 2)) AndAlso Same(stepRow("Seq"), req.Crit(17, 2)) AndAlso Same(stepRow("Suffix"), req.Crit(19, 2))) Then
                    reply.SendError("The route of requisition " & prNo & " changed since it was verified: verify it again.")
                    Return
                End If
                SetWaiting(stepRow, AppNow(district))
                DataStore.Save("route")
                SetQueueCode(district, year, prNo, stepRow("Queue").Trim)
            End If
            reply.SendRecords({fixType & Fixed.Zero(stepRow("Series"), 2) & Fixed.Zero(stepRow("Seq"), 2) & Fixed.Zero(stepRow("Suffix"), 2) &
                               Fixed.Left(stepRow("Queue").Trim, 12)}, 19)
        End Sub
#End Region

#Region "Routing history (03/03), approvers (03/04), change log (03/05)"
        Private Const HistoryRecordSize As Integer = 620

        ''' <summary>The 620-character routing record of a step (layout in frmShow.ProcessDatabaseReturn).</summary>
        Private Shared Function HistoryRecord(ByVal r As StoreRow) As String
            Dim acted As Boolean = r("ActionDate").Trim <> "" AndAlso r("Status").Trim.ToUpper <> "W" AndAlso r("Status").Trim.ToUpper <> "P"
            Dim comments As List(Of String) = StoredCommentLines(r)
            Dim sb As New StringBuilder(HistoryRecordSize)
            sb.Append(Fixed.Zero(r("Series"), 2))
            sb.Append(Fixed.Zero(r("Seq"), 2))
            sb.Append(Fixed.Zero(r("Suffix"), 2))
            sb.Append(Fixed.Left(r("Queue").Trim, 12))
            sb.Append(Fixed.Left(r("RefQueue").Trim, 12))
            sb.Append(Fixed.Left(r("ActionUser").Trim, 16))
            sb.Append(Fixed.Left(If(r("RefSeq").Trim = "", "", Fixed.Zero(r("RefSeq"), 2)), 2))
            sb.Append(Fixed.Left(MainHandlers.ShowDate(If(acted, r("ActionDate"), r("WaitDate"))), 10))
            sb.Append(Fixed.Left(ShowTime(If(acted, r("ActionTime"), r("WaitTime"))), 8))
            sb.Append(Fixed.Left(r("Status").Trim.ToUpper, 2))
            sb.Append(Fixed.Zero(comments.Count, 2))
            For i As Integer = 0 To 9
                sb.Append(Fixed.Left(If(i < comments.Count, comments(i), ""), 50))
            Next
            sb.Append(Fixed.Left(r("Rule").Trim, 12))
            Return Fixed.Left(sb.ToString, HistoryRecordSize)
        End Function

        ''' <summary>
        ''' 03/03: the routing history of a requisition. Criteria: Key18 (the queue's row, or district,
        ''' year, requisition and zeros from a requisition). Reply: a 620-character header (description
        ''' 30, PO 6, date printed 10, times printed 2, routing group 12 and its queues 30, PO assigned
        ''' by 16) and one 620-character record a step, in step order; 04 when it has no route.
        ''' </summary>
        <ServerCommand("*", "03", "03")>
        Public Shared Sub History(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim k As New StepKey(Mid(req.Criteria.PadRight(18), 1, 18))
            Dim h As StoreRow = Header(k.District, k.Year, k.PrNo)
            Dim route As List(Of StoreRow) = RouteOf(k.District, k.Year, k.PrNo)
            If h Is Nothing OrElse route.Count = 0 Then
                reply.SendError("No routing history for requisition " & k.PrNo & ".")
                Return
            End If
            Dim group As String = route.Last()("Rule").Trim
            Dim groups As Dictionary(Of String, List(Of String)) = Routes(k.District)
            Dim groupText As String = If(groups.ContainsKey(group), String.Join(" > ", groups(group)), "")
            Dim assignedBy As String = ""
            If h("PoNo").Trim <> "" Then
                ' The PO is assigned by the approval that ends the route: never a referred step, which goes back to its own.
                Dim lastApproved As StoreRow = route.LastOrDefault(Function(x) x("Status").Trim.ToUpper = "A" AndAlso x("Referred").Trim.ToUpper <> "Y")
                If lastApproved IsNot Nothing Then assignedBy = lastApproved("ActionUser").Trim
            End If
            Dim head As String = Fixed.Left(h("BoardDesc"), 30) & Fixed.Left(h("PoNo").Trim, 6) & Fixed.Left(MainHandlers.ShowDate(h("DatePrinted")), 10) &
                                 Fixed.Left(If(h("DatePrinted").Trim = "", "", Fixed.Zero(Math.Max(1, h.Int("TimesPrinted")), 2)), 2) &
                                 Fixed.Left(group, 12) & Fixed.Left(groupText, 30) & Fixed.Left(assignedBy, 16)
            Dim records As New List(Of String) From {head}
            records.AddRange(route.Select(Function(r) HistoryRecord(r)))
            reply.SendRecords(records, HistoryRecordSize)
        End Sub

        ''' <summary>
        ''' 03/04: the approvers of each step of a requisition: the queue's owner, then the district's
        ''' routing superusers. Criteria: district (1-2), year (3-4), requisition (5-10). Reply:
        ''' 148-character records: requisition (12), step key series/sequence/suffix (6), name (30),
        ''' comment (50: absent until, or superuser).
        ''' </summary>
        <ServerCommand("*", "03", "04")>
        Public Shared Sub Approvers(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2), year As String = req.Crit(3, 2), prNo As String = req.Crit(5, 6)
            Dim records As New List(Of String)
            Dim users As List(Of StoreRow) = DataStore.FindAll("route_users", Function(x) Same(x("District"), district))
            For Each r As StoreRow In RouteOf(district, year, prNo).Where(Function(x) x("Status").Trim.ToUpper <> "X")
                Dim key As String = Fixed.Zero(r("Series"), 2) & Fixed.Zero(r("Seq"), 2) & Fixed.Zero(r("Suffix"), 2)
                Dim q As StoreRow = QueueRow(district, r("Queue"))
                Dim owner As String = If(q Is Nothing, "", q("Owner").Trim)
                Dim approvers As New List(Of StoreRow)
                approvers.AddRange(users.Where(Function(u) Same(u("UserName"), owner)))
                approvers.AddRange(users.Where(Function(u) u("Superuser").Trim.ToUpper = "Y" AndAlso Not Same(u("UserName"), owner)))
                For Each u As StoreRow In approvers
                    Dim comment As String = ""
                    If u("Superuser").Trim.ToUpper = "Y" AndAlso Not Same(u("UserName"), owner) Then comment = "Routing superuser"
                    If u("Absent").Trim.ToUpper = "Y" Then comment = "Absent until " & MainHandlers.ShowDate(u("AbsentEnds"))
                    records.Add(Fixed.Left(prNo, 12) & key & Fixed.Left(u("UserName").Trim & " " & u("FullName").Trim, 30) & Fixed.Left(comment, 50))
                Next
            Next
            reply.SendRecords(records, 148)
        End Sub

        ''' <summary>
        ''' 03/05: the change log of a requisition (req_change_log.tsv). Criteria: as 03/04. Reply:
        ''' 134-character records: step key (6), the line shown (78: date, user, change).
        ''' </summary>
        <ServerCommand("*", "03", "05")>
        Public Shared Sub ChangeLog(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2), year As String = req.Crit(3, 2), prNo As String = req.Crit(5, 6)
            Dim records As New List(Of String)
            For Each c As StoreRow In DataStore.FindAll("req_change_log", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso Same(x("PrNo"), prNo)).
                                      OrderBy(Function(x) x("ChangeDate").Trim)
                Dim key As String = Fixed.Zero(c("Series"), 2) & Fixed.Zero(c("Seq"), 2) & Fixed.Zero(c("Suffix"), 2)
                records.Add(key & Fixed.Left("   " & MainHandlers.ShowDate(c("ChangeDate")) & " " & Fixed.Left(c("UserName").Trim, 8) & " " & c("Text").Trim, 78))
            Next
            reply.SendRecords(records, 134)
        End Sub
#End Region

#Region "List Waiting search (05/19)"
        Private Shared Function Alnum(ByVal s As String) As String
            Return New String(If(s, "").Where(Function(c) Char.IsLetterOrDigit(c)).ToArray)
        End Function

        ''' <summary>
        ''' 05/19: the requisitions of the List Waiting search. Criteria (784): district (1-3), four-digit
        ''' year (4-7), only mine Y/N (8: submitted by the user), site (9-12, 0000 any), added from/to
        ''' (13-20, 21-28, YYYYMMDD, 00000000/99999999 open), waiting since on or before (29-36), vendor
        ''' (37-42, 000000 any), PO type (43-44), originator (45-60), waiting queue (61-72), queue owner
        ''' (73-88), ten accounts (89-548, 46 each, matched from their start), twelve field ranges
        ''' (549-764; the field master is empty here, so none is sent), W waiting only or A all (765).
        ''' Reply: 113-character records: requisition (6), vendor name (30), amount (13), waiting since
        ''' (10), queue (12), its owner (16), site (4), PO type (2), RQ notes Y/N, attachments Y/N.
        ''' </summary>
        <ServerCommand("*", "05", "19")>
        Public Shared Sub ListWaiting(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim year As String = MainHandlers.Year2(req.Crit(4, 4))
            Dim onlyMine As Boolean = req.Crit(8, 1).ToUpper = "Y"
            Dim site As String = req.Crit(9, 4)
            Dim fromDate As String = req.Crit(13, 8), toDate As String = req.Crit(21, 8), cutoff As String = req.Crit(29, 8)
            Dim vendorNo As String = req.Crit(37, 6)
            Dim poType As String = req.Crit(43, 2)
            Dim originator As String = req.Crit(45, 16)
            Dim queue As String = req.Crit(61, 12)
            Dim owner As String = req.Crit(73, 16)
            Dim accounts As New List(Of String)
            For i As Integer = 0 To 9
                Dim a As String = Alnum(req.Crit(89 + i * 46, 46))
                If a <> "" Then accounts.Add(a)
            Next
            Dim waitingOnly As Boolean = req.Crit(765, 1).ToUpper <> "A"

            Dim records As New List(Of String)
            For Each h As StoreRow In DataStore.FindAll("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), year)).
                                      OrderBy(Function(x) x("PrNo").Trim)
                If h("Rfu3").Trim.ToUpper.StartsWith("D") OrElse h("RemoteReqStatus").Trim.ToUpper = "X" Then Continue For
                Dim prNo As String = h("PrNo").Trim
                Dim waiting As StoreRow = RouteOf(district, year, prNo).FirstOrDefault(Function(x) x("Status").Trim.ToUpper = "W")
                If waitingOnly AndAlso waiting Is Nothing Then Continue For
                If onlyMine AndAlso Not Same(h("AuditId"), req.UserName) Then Continue For
                If site <> "" AndAlso site <> "0000" AndAlso Not Same(h("Site"), site) Then Continue For
                Dim added As String = h("DateAdded").Trim
                If fromDate <> "" AndAlso fromDate <> "00000000" AndAlso String.CompareOrdinal(added, fromDate) < 0 Then Continue For
                If toDate <> "" AndAlso toDate <> "99999999" AndAlso String.CompareOrdinal(added, toDate) > 0 Then Continue For
                If cutoff <> "" AndAlso cutoff <> "99999999" AndAlso waiting IsNot Nothing AndAlso String.CompareOrdinal(waiting("WaitDate").Trim, cutoff) > 0 Then Continue For
                ' Once the requisition has a PO, the PO header holds its vendor.
                Dim po As StoreRow = If(h("PoNo").Trim = "", Nothing, POHandlers.POHeaderRow(district, year, h("PoNo")))
                Dim reqVendor As String = If(po Is Nothing, h("RemoteVeNo"), po("PohxVeNo"))
                If vendorNo <> "" AndAlso vendorNo <> "000000" AndAlso Not Same(reqVendor, vendorNo) Then Continue For
                If poType <> "" AndAlso Not Same(h("PoType"), poType) Then Continue For
                If originator <> "" AndAlso Not Same(h("AuditId"), originator) Then Continue For
                Dim q As StoreRow = If(waiting Is Nothing, Nothing, QueueRow(district, waiting("Queue")))
                If queue <> "" AndAlso (waiting Is Nothing OrElse Not Same(waiting("Queue"), queue)) Then Continue For
                If owner <> "" AndAlso (q Is Nothing OrElse Not Same(q("Owner"), owner)) Then Continue For
                If accounts.Count > 0 Then
                    Dim reqAccounts As List(Of String) = DataStore.FindAll("d_req_enc", Function(x) Same(x("RqeDist"), district) AndAlso Same(x("RqeYear"), year) AndAlso Same(x("RqeNo"), prNo)).
                                                            Select(Function(x) Alnum(x("RqeAcctclass"))).ToList
                    If Not accounts.All(Function(a) reqAccounts.Any(Function(ra) ra.StartsWith(a, StringComparison.OrdinalIgnoreCase))) Then Continue For
                End If

                Dim vendor As StoreRow = DataStore.Find("vendor", Function(x) Same(x("District"), district) AndAlso Same(x("No"), reqVendor))
                Dim hasRQNote As Boolean = DataStore.Find("d_notepad", Function(x) Same(x("NtglDist"), district) AndAlso Same(x("NtglYear"), year) AndAlso
                                                              x("NtglType").Trim.ToUpper = "RQ" AndAlso Same(x("NtglRefNo"), prNo)) IsNot Nothing
                Dim hasAttachment As Boolean = DataStore.Find("attachments", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso
                                                                  x("ReqNo").Trim <> "" AndAlso Same(x("ReqNo"), prNo) AndAlso x("Deleted").Trim.ToUpper <> "Y") IsNot Nothing
                records.Add(Fixed.Zero(prNo, 6) & Fixed.Left(If(vendor Is Nothing, "", vendor("Name")), 30) &
                            Fixed.Right(MainHandlers.RequisitionAmount(district, year, prNo).ToString("#,##0.00", Inv), 13) &
                            Fixed.Left(If(waiting Is Nothing, "", MainHandlers.ShowDate(waiting("WaitDate"))), 10) &
                            Fixed.Left(If(waiting Is Nothing, "", waiting("Queue").Trim), 12) & Fixed.Left(If(q Is Nothing, "", q("Owner").Trim), 16) &
                            Fixed.Left(h("Site").Trim, 4) & Fixed.Left(h("PoType").Trim, 2) & If(hasRQNote, "Y", "N") & If(hasAttachment, "Y", "N"))
            Next
            reply.SendRecords(records, 113)
        End Sub
#End Region

#Region "Notes (06/01 - 06/03)"
        Private Shared Function NotesOf(ByVal district As String, ByVal year As String, ByVal type As String, ByVal refNo As String) As List(Of StoreRow)
            Return DataStore.FindAll("d_notepad", Function(x) Same(x("NtglDist"), district) AndAlso Same(x("NtglYear"), year) AndAlso
                                                              String.Equals(x("NtglType").Trim, type.Trim, StringComparison.OrdinalIgnoreCase) AndAlso
                                                              Same(x("NtglRefNo"), refNo)).
                OrderBy(Function(x) x.Int("NtglSeqNo")).ToList
        End Function

        ''' <summary>
        ''' 06/01: which notes exist. Criteria: district (1-2), year (3-4), then three blocks of note
        ''' type (4) and reference (20): PO at 5, RQ at 29, PM at 53. Reply: one 3-character record, Y
        ''' or N for each block in that order.
        ''' </summary>
        <ServerCommand("*", "06", "01")>
        Public Shared Sub NotesExist(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2), year As String = req.Crit(3, 2)
            Dim flags As New StringBuilder
            For Each pos As Integer In {5, 29, 53}
                Dim type As String = req.Crit(pos, 4), refNo As String = req.Crit(pos + 4, 20)
                Dim found As Boolean = type <> "" AndAlso refNo <> "" AndAlso Not refNo.All(Function(c) c = "0"c) AndAlso NotesOf(district, year, type, refNo).Count > 0
                flags.Append(If(found, "Y", "N"))
            Next
            reply.SendRecords({flags.ToString}, 3)
        End Sub

        Private Shared Function NoteRecord(ByVal r As StoreRow, ByVal dataType As String) As String
            Dim n As New D_NOTEPAD("Initialize")
            n.NtglDist = Fixed.Zero(r("NtglDist"), 2)
            n.NtglYear = Fixed.Zero(r("NtglYear"), 2)
            n.NtglType = r("NtglType").Trim
            n.NtglRefNo = r("NtglRefNo").Trim
            n.NtglSeqNo = Fixed.Zero(r("NtglSeqNo"), 8)
            n.NtglText = r("NtglText")
            n.NtglAuditId = r("NtglAuditId").Trim
            Dim d As Date
            If Date.TryParseExact(r("NtglAuditDate").Trim, "yyyyMMdd", Inv, DateTimeStyles.None, d) Then n.NtglAuditDate = d
            n.NtglAuditTime = r.Int("NtglAuditTime")
            Return n.AsString(dataType)
        End Function

        ''' <summary>
        ''' 06/02: the lines of the notes of a reference, in order (a blank line ends each note and
        ''' carries who wrote it and when). Criteria: district (1-2), year (3-4), reference (5-24),
        ''' type (25-28). Reply: D_NOTEPAD records; 04 when there are none.
        ''' </summary>
        <ServerCommand("*", "06", "02")>
        Public Shared Sub ReadNotes(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim rows As List(Of StoreRow) = NotesOf(req.Crit(1, 2), req.Crit(3, 2), req.Crit(25, 4), req.Crit(5, 20))
            If rows.Count = 0 Then
                reply.SendError("No note records were found.")
                Return
            End If
            reply.SendRecords(rows.Select(Function(r) NoteRecord(r, req.DataType)), D_NOTEPAD.GetSize(req.DataType))
        End Sub

        ''' <summary>
        ''' 06/03: add a note. Criteria: district (1-2), year (3-4), reference (5-24), type (25-28),
        ''' line count (29-32), D_NOTEPAD records from 53. The lines are stored after the reference's
        ''' last line, with the blank line that ends the note; the user, date and time are the server's.
        ''' Reply: one record: the type, reference and the number of the note's first line (8).
        ''' </summary>
        <ServerCommand("*", "06", "03")>
        Public Shared Sub AddNote(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2), year As String = req.Crit(3, 2)
            Dim refNo As String = req.Crit(5, 20), type As String = req.Crit(25, 4).ToUpper
            Dim count As Integer
            Integer.TryParse(req.Crit(29, 4), count)
            If type <> "RQ" AndAlso type <> "PO" AndAlso type <> "PM" Then
                reply.SendError("Note type " & type & " is not RQ, PO or PM.")
                Return
            End If
            If refNo = "" OrElse count <= 0 Then
                reply.SendError("The note has no lines to add.")
                Return
            End If
            Dim size As Integer = D_NOTEPAD.GetSize(req.DataType)
            Dim lines As New List(Of String)
            Dim blank As New D_NOTEPAD("Initialize")
            For i As Integer = 0 To count - 1
                Dim pos As Integer = 53 + i * size
                If pos + size - 1 > req.Criteria.Length Then Exit For
                lines.Add(blank.FromString(Mid(req.Criteria, pos, size), req.DataType).NtglText.TrimEnd)
            Next
            Dim now As Date = AppNow(district)
            Dim seqNo As Integer = NotesOf(district, year, type, refNo).Select(Function(x) x.Int("NtglSeqNo")).DefaultIfEmpty(0).Max
            Dim first As Integer = seqNo + 1
            lines.Add("")
            For Each text As String In lines
                seqNo += 1
                Dim r As StoreRow = DataStore.NewRow("d_notepad")
                r("NtglDist") = Fixed.Zero(district, 2)
                r("NtglYear") = Fixed.Zero(year, 2)
                r("NtglType") = type
                r("NtglRefNo") = refNo
                r("NtglSeqNo") = Fixed.Zero(seqNo, 8)
                r("NtglText") = text
                r("NtglAuditId") = req.UserName
                r("NtglAuditDate") = Ymd(now)
                r("NtglAuditTime") = Fixed.AuditTime(now)
                DataStore.Rows("d_notepad").Add(r)
            Next
            DataStore.Save("d_notepad")
            reply.SendRecords({Fixed.Left(type, 4) & Fixed.Left(refNo, 20) & Fixed.Zero(first, 8)}, 32)
        End Sub
#End Region

#Region "Traditional attachments (07/01)"
        ''' <summary>
        ''' 07/01: the traditional attachment paths of a requisition and its PO (trad_attachments.tsv).
        ''' Criteria: district (1-3), four-digit year (4-7), requisition (8-13), PO (14-19, blank for
        ''' none). Reply: one 461-character record: district (3), year (4), requisition (6), Y/N, path
        ''' (100), comment (120: two lines of 60), PO (6), Y/N, path (100), comment (120).
        ''' </summary>
        <ServerCommand("*", "07", "01")>
        Public Shared Sub TraditionalAttachments(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3), year As String = MainHandlers.Year2(req.Crit(4, 4))
            Dim prNo As String = req.Crit(8, 6), poNo As String = req.Crit(14, 6)
            Dim part = Function(type As String, refNo As String) As String
                           Dim t As StoreRow = Nothing
                           If refNo <> "" AndAlso Not refNo.All(Function(c) c = "0"c) Then
                               t = DataStore.Find("trad_attachments", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso
                                                                                   x("RefType").Trim.ToUpper = type AndAlso Same(x("RefNo"), refNo))
                           End If
                           If t Is Nothing Then Return "N" & Space(220)
                           Dim lines() As String = t("Comment").Split(ControlChars.Lf)
                           Return "Y" & Fixed.Left(t("Path").Trim, 100) & Fixed.Left(lines(0).Trim, 60) & Fixed.Left(If(lines.Length > 1, lines(1).Trim, ""), 60)
                       End Function
            Dim record As String = Fixed.Zero(district, 3) & Fixed.Left(req.Crit(4, 4), 4) & Fixed.Left(prNo, 6) & part("REQ", prNo) &
                                   Fixed.Left(poNo, 6) & part("PO", poNo)
            reply.SendRecords({record}, 461)
        End Sub
#End Region

#Region "Attachments (14/01 - 14/05)"
        ''' <summary>Size of the records that carry a downloaded file's contents.</summary>
        Public Const FileRecordSize As Integer = 1024

        Private Shared Function FindDocument(ByVal docID As String) As StoreRow
            If docID.Trim = "" Then Return Nothing
            Return DataStore.Find("attachments", Function(x) Same(x("DocID"), docID))
        End Function

        Private Shared Function ContentOf(ByVal r As StoreRow) As String
            Try
                Return Latin1.GetString(Convert.FromBase64String(r("Content").Trim))
            Catch ex As FormatException
                Return ""
            End Try
        End Function

        Private Shared Sub SetContent(ByVal r As StoreRow, ByVal data As String)
            Dim bytes() As Byte = Latin1.GetBytes(data)
            r("Content") = Convert.ToBase64String(bytes)
            r("Size") = bytes.Length.ToString(Inv)
        End Sub

        Private Shared Sub Touch(ByVal r As StoreRow, ByVal userName As String, ByVal now As Date)
            r("LastUser") = userName
            r("LastDate") = Ymd(now)
            r("LastTime") = now.ToString("HHmm", Inv)
        End Sub

        ''' <summary>The 166-character record of an attachment (layout in AttachmentLookupData.AddAttachmentToDataset).</summary>
        Private Shared Function DocumentRecord(ByVal r As StoreRow) As String
            Dim lastTime As String = r("LastTime").Trim.PadLeft(4, "0"c)
            Return Fixed.Zero(r("DocID"), 9) & Fixed.Left(MainHandlers.ShowDate(r("DocDate")), 10) & Fixed.Left(r("Key").Trim, 20) &
                   Fixed.Left(r("Description").Trim, 60) & Fixed.Left(r("FileType").Trim, 4) & Fixed.Left(MainHandlers.ShowDate(r("UploadDate")), 10) &
                   Fixed.Right(r.Int("Views").ToString(Inv), 4) & Fixed.Left(r("LastUser").Trim, 30) & Fixed.Left(MainHandlers.ShowDate(r("LastDate")), 10) &
                   Fixed.Left(lastTime.Substring(0, 2) & ":" & lastTime.Substring(2, 2), 5) & Fixed.Zero(r("District"), 3) &
                   If(r("Deleted").Trim.ToUpper = "Y", "Y", "N")
        End Function

        ''' <summary>
        ''' 14/01: search the attachments. Criteria (113): district (1-3), four-digit year (4-7, blank
        ''' any), application (8-13), document type (14-19, blank any), key (20-39, blank any), file
        ''' type (40-43, blank any), uploaded from/to (44-53, 54-63, MM/dd/yyyy, blank open). Reply:
        ''' 166-character records (deleted ones too, marked Y at 166).
        ''' </summary>
        <ServerCommand("*", "14", "01")>
        Public Shared Sub SearchAttachments(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3), year As String = req.Crit(4, 4)
            Dim appID As String = req.Crit(8, 6), docType As String = req.Crit(14, 6), key As String = req.Crit(20, 20)
            Dim fileType As String = req.Crit(40, 4)
            Dim fromDate As Date? = ParseShownDate(req.Crit(44, 10)), toDate As Date? = ParseShownDate(req.Crit(54, 10))
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("attachments", Function(x) Same(x("District"), district)).OrderBy(Function(x) x.Int("DocID"))
                If year <> "" AndAlso Not Same(r("Year"), MainHandlers.Year2(year)) Then Continue For
                If appID <> "" AndAlso Not Same(r("AppID"), appID) Then Continue For
                If docType <> "" AndAlso Not Same(r("DocType"), docType) Then Continue For
                If key <> "" AndAlso Not Same(r("Key"), key) Then Continue For
                If fileType <> "" AndAlso Not Same(r("FileType"), fileType) Then Continue For
                Dim uploaded As Date
                Dim hasDate As Boolean = Date.TryParseExact(r("UploadDate").Trim, "yyyyMMdd", Inv, DateTimeStyles.None, uploaded)
                If fromDate.HasValue AndAlso (Not hasDate OrElse uploaded < fromDate.Value) Then Continue For
                If toDate.HasValue AndAlso (Not hasDate OrElse uploaded > toDate.Value) Then Continue For
                records.Add(DocumentRecord(r))
            Next
            reply.SendRecords(records, 166)
        End Sub

        ''' <summary>
        ''' 14/02: download an attachment. Criteria (98): district (1-3), document (8-16). Reply: a
        ''' 95-character header (file type 4, document 9, size 12, description 60, number of content
        ''' records 10), then the contents, one character a byte, as records of FileRecordSize (the last
        ''' one as long as what is left, not padded). Counts the view.
        ''' </summary>
        <ServerCommand("*", "14", "02")>
        Public Shared Sub RetrieveAttachment(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim r As StoreRow = FindDocument(req.Crit(8, 9))
            If r Is Nothing OrElse Not Same(r("District"), req.Crit(1, 3)) Then
                reply.SendError("Document " & req.Crit(8, 9) & " was not found.")
                Return
            End If
            Dim data As String = ContentOf(r)
            Dim count As Integer = CInt(Math.Ceiling(data.Length / CDbl(FileRecordSize)))
            Dim head As String = Fixed.Left(r("FileType").Trim, 4) & Fixed.Zero(r("DocID"), 9) & Fixed.Right(data.Length.ToString(Inv), 12) &
                                 Fixed.Left(r("Description").Trim, 60) & Fixed.Right(count.ToString(Inv), 10)
            reply.Start(head.Length)
            reply.Message("02", head, head.Length, 1)
            If count > 0 Then reply.Message("02", data, FileRecordSize, count)
            reply.Done(FileRecordSize)
            r("Views") = (r.Int("Views") + 1).ToString(Inv)
            Touch(r, req.UserName, AppNow(r("District")))
            DataStore.Save("attachments")
        End Sub

        ''' <summary>An upload in progress (14/03 H, D..., F) of a user.</summary>
        Private Class Upload
            Public District, Year, AppID, DocType, Key, Description, FileType As String
            Public ReadOnly Data As New StringBuilder
        End Class

        Private Shared ReadOnly _Uploads As New Dictionary(Of String, Upload)(StringComparer.OrdinalIgnoreCase)

        Private Shared ReadOnly FileTypes() As String = {"DOC", "DOCX", "JPG", "PDF", "TIF", "TXT", "XLS", "XLSX", "URL"}

        ''' <summary>What the document belongs to: the reason when its key names no requisition or PO ("" when fine).</summary>
        Private Shared Function CheckKey(ByVal u As Upload) As String
            Dim year As String = MainHandlers.Year2(u.Year)
            Select Case u.DocType.ToUpper
                Case "REQ"
                    If Header(u.District, year, u.Key) Is Nothing Then Return "Requisition " & u.Key & " was not found in district " & u.District & ", year " & u.Year & "."
                Case "PO", "PM"
                    If POHandlers.POHeaderRow(u.District, year, u.Key) Is Nothing Then
                        Return "PO " & u.Key & " was not found in district " & u.District & ", year " & u.Year & "."
                    End If
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' 14/03: upload an attachment: H (header: district 2-4, four-digit year 5-8, application 9-14,
        ''' document type 15-20, key 21-40, description 41-100, file type 101-104), D (data: count 2-3,
        ''' then 132-character pieces from 202: length 4 and up to 128 characters, one a byte), F (store
        ''' it). Reply to each: one record with the document number at 34-42 (given at F) and the
        ''' characters received so far (43-54).
        ''' </summary>
        <ServerCommand("*", "14", "03")>
        Public Shared Sub UploadAttachment(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim kind As String = req.Crit(1, 1).ToUpper
            Dim u As Upload = Nothing
            _Uploads.TryGetValue(req.UserName, u)
            Select Case kind
                Case "H"
                    u = New Upload With {.District = req.Crit(2, 3), .Year = req.Crit(5, 4), .AppID = req.Crit(9, 6), .DocType = req.Crit(15, 6),
                                         .Key = req.Crit(21, 20), .Description = req.Crit(41, 60), .FileType = req.Crit(101, 4).ToUpper}
                    Dim problem As String = ""
                    If u.Description = "" Then problem = "The attachment has no description."
                    If problem = "" AndAlso Not FileTypes.Contains(u.FileType) Then problem = "File type " & u.FileType & " can't be attached."
                    If problem = "" AndAlso (u.DocType = "" OrElse u.Key = "") Then problem = "The attachment needs a document type and a key."
                    If problem = "" Then problem = CheckKey(u)
                    If problem <> "" Then
                        _Uploads.Remove(req.UserName)
                        reply.SendError(problem)
                        Return
                    End If
                    _Uploads(req.UserName) = u
                Case "D"
                    If u Is Nothing Then
                        reply.SendError("No upload was started.")
                        Return
                    End If
                    Dim count As Integer
                    Integer.TryParse(req.Crit(2, 2), count)
                    For i As Integer = 0 To count - 1
                        Dim pos As Integer = 202 + i * 132
                        Dim length As Integer
                        If Not Integer.TryParse(Mid(req.Criteria, pos, 4), length) OrElse length < 0 OrElse length > 128 Then
                            _Uploads.Remove(req.UserName)
                            reply.SendError("Data piece " & (i + 1) & " of the upload is invalid.")
                            Return
                        End If
                        u.Data.Append(Mid(req.Criteria, pos + 4, length))
                    Next
                Case "F"
                    If u Is Nothing Then
                        reply.SendError("No upload was started.")
                        Return
                    End If
                    _Uploads.Remove(req.UserName)
                    Dim now As Date = AppNow(u.District)
                    Dim r As StoreRow = DataStore.NewRow("attachments")
                    r("DocID") = Fixed.Zero(DataStore.Rows("attachments").Select(Function(x) x.Int("DocID")).DefaultIfEmpty(0).Max + 1, 9)
                    r("District") = Fixed.Zero(u.District, 2)
                    r("Year") = MainHandlers.Year2(u.Year)
                    r("AppID") = u.AppID
                    r("DocType") = u.DocType.ToUpper
                    r("Key") = u.Key
                    If r("DocType") = "REQ" Then
                        r("ReqNo") = Fixed.Zero(u.Key, 6)
                    ElseIf r("DocType") = "PO" OrElse r("DocType") = "PM" Then
                        r("PONo") = Fixed.Zero(u.Key, 6)
                        Dim po As StoreRow = POHandlers.POHeaderRow(u.District, r("Year"), u.Key)
                        If po IsNot Nothing Then r("ReqNo") = po("PohxReqNo").Trim
                    End If
                    r("FileName") = ""
                    r("Description") = u.Description
                    r("FileType") = u.FileType
                    r("DocDate") = Ymd(now)
                    r("UploadDate") = Ymd(now)
                    r("Views") = "0"
                    r("Deleted") = "N"
                    Touch(r, req.UserName, now)
                    SetContent(r, u.Data.ToString)
                    DataStore.Add("attachments", r)
                    reply.SendRecords({Fixed.Left("F" & Fixed.Zero(u.District, 3) & Fixed.Left(u.Year, 4) & Fixed.Left(u.AppID, 6) & Fixed.Left(u.DocType, 6), 33) &
                                       r("DocID") & Fixed.Right(u.Data.Length.ToString(Inv), 12)}, 54)
                    Return
                Case Else
                    reply.SendError("Upload record type " & kind & " is not H, D or F.")
                    Return
            End Select
            reply.SendRecords({Fixed.Left(kind & Fixed.Zero(u.District, 3) & Fixed.Left(u.Year, 4) & Fixed.Left(u.AppID, 6) & Fixed.Left(u.DocType, 6), 33) &
                               Space(9) & Fixed.Right(u.Data.Length.ToString(Inv), 12)}, 54)
        End Sub

        ''' <summary>
        ''' 14/04: delete an attachment (marked deleted), delete it for good (Y at 10; only a deleted
        ''' one) or undelete it (Y at 11). Criteria: document (1-9). Reply: one record: the document and
        ''' its state (D deleted, R removed, N restored).
        ''' </summary>
        <ServerCommand("*", "14", "04")>
        Public Shared Sub DeleteAttachment(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim docID As String = req.Crit(1, 9)
            Dim r As StoreRow = FindDocument(docID)
            If r Is Nothing Then
                reply.SendError("Document " & docID & " was not found.")
                Return
            End If
            Dim deleted As Boolean = r("Deleted").Trim.ToUpper = "Y"
            Dim state As String
            If req.Crit(11, 1).ToUpper = "Y" Then
                If Not deleted Then
                    reply.SendError("Document " & docID & " is not deleted.")
                    Return
                End If
                r("Deleted") = "N"
                state = "N"
            ElseIf req.Crit(10, 1).ToUpper = "Y" Then
                If Not deleted Then
                    reply.SendError("Document " & docID & " must be deleted before it can be deleted permanently.")
                    Return
                End If
                DataStore.Delete("attachments", Function(x) x Is r)
                reply.SendRecords({Fixed.Zero(docID, 9) & "R"}, 10)
                Return
            Else
                If deleted Then
                    reply.SendError("Document " & docID & " is already deleted.")
                    Return
                End If
                r("Deleted") = "Y"
                state = "D"
            End If
            Touch(r, req.UserName, AppNow(r("District")))
            DataStore.Save("attachments")
            reply.SendRecords({Fixed.Zero(docID, 9) & state}, 10)
        End Sub

        ''' <summary>
        ''' 14/05: change a reference (URL) attachment: document (1-9), description (10-69), reference
        ''' (70-1069). Reply: one record: the document and the reference's length.
        ''' </summary>
        <ServerCommand("*", "14", "05")>
        Public Shared Sub ChangeAttachment(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim docID As String = req.Crit(1, 9)
            Dim r As StoreRow = FindDocument(docID)
            If r Is Nothing Then
                reply.SendError("Document " & docID & " was not found.")
                Return
            End If
            If r("FileType").Trim.ToUpper <> "URL" Then
                reply.SendError("Document " & docID & " is a " & r("FileType").Trim & " file: only a reference (URL) can be changed.")
                Return
            End If
            Dim description As String = req.Crit(10, 60), reference As String = req.Crit(70, 1000)
            If description = "" OrElse reference = "" Then
                reply.SendError("A reference attachment needs a description and a reference.")
                Return
            End If
            r("Description") = description
            SetContent(r, reference)
            Touch(r, req.UserName, AppNow(r("District")))
            DataStore.Save("attachments")
            reply.SendRecords({Fixed.Zero(docID, 9) & Fixed.Right(reference.Length.ToString(Inv), 4)}, 13)
        End Sub
#End Region

    End Class

End Namespace
