' Part of the application-server stand-in: the purchase-order handlers (PurchaseOrder's maintenance
' 04/09, the PO auto-number flag 04/06 on GLPXCM, the PO/Req cross-year synchronization 04/21, its
' removal 04/22 and the mass-synchronization search 04/23, the multiple-assign search 05/20, the
' assignment of a PO from the queue 03/13, the ship-to address 12/01 on GLPXCM and the forms to
' vendor 08/01 and 08/02), and the shared PO helpers other handlers call (POSegments for 05/03,
' AssignPO and AutoNumbersPOs for 05/16). See the API at the top of AppServer.vb; the tables are
' described in the header comments of stubs/data/<table>.tsv (po_header, po_detail, po_options,
' po_forms).

Imports System.Globalization
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.AppServer

    Public NotInheritable Class POHandlers

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Private Sub New()
        End Sub

#Region "Helpers"
        Private Shared Function Same(ByVal a As String, ByVal b As String) As Boolean
            Return MainHandlers.Same(a, b)
        End Function

        Private Shared Function ParseDate(ByVal yyyymmdd As String) As Date
            Dim d As Date
            If Date.TryParseExact(If(yyyymmdd, "").Trim, "yyyyMMdd", Inv, DateTimeStyles.None, d) Then Return d
            Return TELTANORSystem.Databases.RecordLayout.ZeroDate
        End Function

        ''' <summary>A record date as stored (YYYYMMDD), blank for an empty date.</summary>
        Private Shared Function DateText(ByVal d As Date) As String
            If d <= TELTANORSystem.Databases.RecordLayout.ZeroDate OrElse d = Date.MinValue Then Return ""
            Return d.ToString("yyyyMMdd", Inv)
        End Function

        ''' <summary>The district's application date (districts.AppDate), else today.</summary>
        Public Shared Function AppDate(ByVal district As String) As Date
            Dim row As StoreRow = DataStore.Find("districts", Function(x) Same(x("District"), district))
            If row IsNot Nothing Then
                Dim d As Date = ParseDate(row("AppDate"))
                If d > TELTANORSystem.Databases.RecordLayout.ZeroDate Then Return d
            End If
            Return Today
        End Function

        Private Shared Function Amount(ByVal value As Decimal) As String
            Return value.ToString("0.00", Inv)
        End Function

        Public Shared Function POHeaderRow(ByVal district As String, ByVal year As String, ByVal poNo As String) As StoreRow
            Return DataStore.Find("po_header", Function(x) Same(x("PohxDist"), district) AndAlso Same(x("PohxYear"), year) AndAlso Same(x("PohxNo"), poNo))
        End Function

        ''' <summary>The account lines of a PO, by line number.</summary>
        Public Shared Function PODetailRows(ByVal district As String, ByVal year As String, ByVal poNo As String) As List(Of StoreRow)
            Return DataStore.FindAll("po_detail", Function(x) Same(x("PohxDist"), district) AndAlso Same(x("PohxYear"), year) AndAlso Same(x("PohxNo"), poNo)).
                       OrderBy(Function(x) x.Int("PodxAtLine")).ToList
        End Function

        Private Shared Function HeaderRecord(ByVal row As StoreRow) As PO_HEADER
            Dim h As New PO_HEADER("Initialize")
            h.PohxDist = Fixed.Zero(row("PohxDist"), 2)
            h.PohxYear = Fixed.Zero(row("PohxYear"), 2)
            h.PohxNo = Fixed.Zero(row("PohxNo"), 6)
            h.PohxReqNo = If(row("PohxReqNo").Trim = "", "000000", Fixed.Zero(row("PohxReqNo"), 6))
            h.PohxDesc = row("PohxDesc")
            h.PohxDate = ParseDate(row("PohxDate"))
            h.PohxDateEnt = ParseDate(row("PohxDateEnt"))
            h.PohxDatePaid = ParseDate(row("PohxDatePaid"))
            h.PohxApprovedFlag = row("PohxApprovedFlag").Trim
            h.PohxType = row("PohxType").Trim
            h.PohxVeNo = Fixed.Zero(row("PohxVeNo"), 6)
            h.PohxVeAddrNo = If(row("PohxVeAddrNo").Trim = "", "00", Fixed.Zero(row("PohxVeAddrNo"), 2))
            h.PohxAtiMax = PODetailRows(row("PohxDist"), row("PohxYear"), row("PohxNo")).Count
            h.PohxEcommerceFlag = row("PohxEcommerceFlag").Trim
            h.PohxAuditId = row("PohxAuditId").Trim
            h.PohxAuditDate = ParseDate(row("PohxAuditDate"))
            h.PohxAuditTime = row.Int("PohxAuditTime")
            Return h
        End Function

        Private Shared Function DetailRecord(ByVal row As StoreRow) As PO_DETAIL
            Dim d As New PO_DETAIL("Initialize")
            d.PodxAtLine = Fixed.Zero(row("PodxAtLine"), 4)
            d.PodxAtAcctclass = row("PodxAtAcctclass").Trim
            d.PodxAtAmt = row.Dec("PodxAtAmt")
            d.PodxAtStat = row("PodxAtStat").Trim
            d.PodxAtOvTrans = row("PodxAtOvTrans").Trim
            Return d
        End Function

        Private Shared Function Segment(ByVal tag As String, ByVal record As String) As String
            Return Fixed.Left(tag, 4) & Fixed.Zero(record.Length, 4) & record
        End Function

        ''' <summary>
        ''' The tagged segments of a stored PO as PurchaseOrder and Requisition read them (05/03):
        ''' "POH " + length(4) + PO_HEADER, then "POD " + length(4) + PO_DETAIL per account line;
        ''' "" when the PO is not stored.
        ''' </summary>
        Public Shared Function POSegments(ByVal district As String, ByVal year As String, ByVal poNo As String, ByVal dataType As String) As String
            Dim row As StoreRow = POHeaderRow(district, year, poNo)
            If row Is Nothing Then Return ""
            Dim sb As New Text.StringBuilder
            sb.Append(Segment("POH", HeaderRecord(row).AsString(dataType)))
            For Each line As StoreRow In PODetailRows(district, year, poNo)
                sb.Append(Segment("POD", DetailRecord(line).AsString(dataType)))
            Next
            Return sb.ToString
        End Function

        ''' <summary>Whether the district numbers the POs of the year itself (po_options.AutoNumber).</summary>
        Public Shared Function AutoNumbersPOs(ByVal district As String, ByVal year As String) As Boolean
            Dim o As StoreRow = DataStore.Find("po_options", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), MainHandlers.Year2(year)))
            Return o IsNot Nothing AndAlso o("AutoNumber").Trim.ToUpper = "Y"
        End Function

        ''' <summary>The district's next PO number (counter PO) not yet used in the year.</summary>
        Public Shared Function NextPONumber(ByVal district As String, ByVal year As String) As String
            Dim poNo As String
            Do
                poNo = Fixed.Zero(DataStore.NextNumber(Fixed.Zero(district, 2), "PO"), 6)
            Loop While POHeaderRow(district, year, poNo) IsNot Nothing
            Return poNo
        End Function

        ''' <summary>Adds the amount to what the PO lines encumber on the account (account.Encumbered).</summary>
        Private Shared Sub Encumber(ByVal district As String, ByVal year As String, ByVal account As String, ByVal delta As Decimal)
            If delta = 0D OrElse If(account, "").Trim = "" Then Return
            DataStore.Update("account", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso x("Account").Trim = account.Trim,
                             Sub(x) x("Encumbered") = Amount(x.Dec("Encumbered") + delta))
        End Sub

        Private Shared Sub Audit(ByVal row As StoreRow, ByVal userName As String, ByVal district As String)
            row("PohxAuditId") = userName
            row("PohxAuditDate") = DateText(AppDate(district))
            row("PohxAuditTime") = Fixed.AuditTime(Now)
        End Sub

        Private Shared Function NewDetailRow(ByVal district As String, ByVal year As String, ByVal poNo As String, ByVal line As Integer,
                                             ByVal account As String, ByVal amt As Decimal, ByVal status As String) As StoreRow
            Dim d As StoreRow = DataStore.NewRow("po_detail")
            d("PohxDist") = Fixed.Zero(district, 2)
            d("PohxYear") = Fixed.Zero(year, 2)
            d("PohxNo") = Fixed.Zero(poNo, 6)
            d("PodxAtLine") = Fixed.Zero(line, 4)
            d("PodxAtAcctclass") = account.Trim
            d("PodxAtAmt") = Amount(amt)
            d("PodxAtStat") = If(status, "").Trim
            Return d
        End Function

        Private Shared Function HasPayments(ByVal line As StoreRow) As Boolean
            Dim s As String = line("PodxAtStat").Trim.ToUpper
            Return s = "P" OrElse s = "F"
        End Function

        Private Shared Function ReqHeaderRow(ByVal district As String, ByVal year As String, ByVal prNo As String) As StoreRow
            Return DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), year) AndAlso Same(x("PrNo"), prNo))
        End Function

        ''' <summary>
        ''' Makes the PO of a requisition: the PO number given (manualPO) or, when blank, the
        ''' district's automatic number; then the PO (WritePO) and the approval of the requisition's
        ''' waiting step (RouteHandlers.ApproveWaitingStep, with the comment lines). Returns the
        ''' six-digit PO number, or "" with the error text (the callers test for "Error: Could not
        ''' automatically assign PO number" and "Error: Manually selected PO Number is already in
        ''' use").
        ''' </summary>
        Public Shared Function AssignPO(ByVal district As String, ByVal year As String, ByVal prNo As String, ByVal manualPO As String,
                                        ByVal userName As String, ByRef errorText As String, Optional ByVal comments As List(Of String) = Nothing) As String
            errorText = ""
            Dim h As StoreRow = ReqHeaderRow(district, year, prNo)
            If h Is Nothing Then
                errorText = "Error: Requisition " & Fixed.Zero(prNo, 6) & " not found"
                Return ""
            End If
            If h("RemoteReqStatus").Trim.ToUpper = "X" Then
                errorText = "Error: Requisition " & Fixed.Zero(prNo, 6) & " is cancelled"
                Return ""
            End If
            If h("PoNo").Trim.Trim("0"c) <> "" Then
                errorText = "Error: Requisition " & Fixed.Zero(prNo, 6) & " already has PO " & Fixed.Zero(h("PoNo"), 6)
                Return ""
            End If
            If DataStore.Find("d_req_enc", Function(x) Same(x("RqeDist"), district) AndAlso Same(x("RqeYear"), year) AndAlso Same(x("RqeNo"), prNo)) Is Nothing Then
                errorText = "Error: Requisition " & Fixed.Zero(prNo, 6) & " has no accounts"
                Return ""
            End If

            Dim poNo As String
            If If(manualPO, "").Trim = "" Then
                If Not AutoNumbersPOs(district, year) Then
                    errorText = "Error: Could not automatically assign PO number"
                    Return ""
                End If
                poNo = NextPONumber(district, year)
            Else
                poNo = Fixed.Zero(manualPO, 6)
                If Not manualPO.Trim.All(Function(c) Char.IsDigit(c)) OrElse poNo.Trim("0"c) = "" Then
                    errorText = "Error: The PO number " & manualPO.Trim & " is not valid"
                    Return ""
                End If
                If POHeaderRow(district, year, poNo) IsNot Nothing Then
                    errorText = "Error: Manually selected PO Number is already in use"
                    Return ""
                End If
            End If

            Dim nextQueue As String = ""
            Dim routeError As String = RouteHandlers.ApproveWaitingStep(district, year, prNo, comments, userName, nextQueue)
            If routeError <> "" Then
                errorText = "Error: " & routeError
                Return ""
            End If
            WritePO(h, poNo, userName)
            Return poNo
        End Function

        ''' <summary>
        ''' Writes the PO of a requisition under the number given: the header from the requisition's
        ''' header, one account line per requisition account (d_req_enc, encumbered), and the PO
        ''' number on the requisition (released, RemoteReqStatus R, when it was entered remotely).
        ''' </summary>
        Public Shared Sub WritePO(ByVal h As StoreRow, ByVal poNo As String, ByVal userName As String)
            Dim district As String = h("RefDist").Trim
            Dim year As String = h("PrRefYear").Trim
            Dim prNo As String = h("PrNo").Trim
            Dim p As StoreRow = DataStore.NewRow("po_header")
            p("PohxDist") = Fixed.Zero(district, 2)
            p("PohxYear") = Fixed.Zero(year, 2)
            p("PohxNo") = Fixed.Zero(poNo, 6)
            p("PohxReqNo") = Fixed.Zero(prNo, 6)
            p("PohxDesc") = h("BoardDesc").Trim
            p("PohxDate") = DateText(AppDate(district))
            p("PohxDateEnt") = p("PohxDate")
            p("PohxApprovedFlag") = "Y"
            p("PohxType") = h("PoType").Trim
            p("PohxVeNo") = Fixed.Zero(h("RemoteVeNo"), 6)
            p("PohxVeAddrNo") = If(h("RemoteVeAddrNo").Trim = "", "00", Fixed.Zero(h("RemoteVeAddrNo"), 2))
            Audit(p, userName, district)
            DataStore.Add("po_header", p)
            Dim n As Integer = 0
            For Each a As StoreRow In DataStore.FindAll("d_req_enc", Function(x) Same(x("RqeDist"), district) AndAlso Same(x("RqeYear"), year) AndAlso Same(x("RqeNo"), prNo)).
                                          OrderBy(Function(x) x.Int("RqeSeqNo"))
                n += 1
                DataStore.Rows("po_detail").Add(NewDetailRow(district, year, poNo, n, a("RqeAcctclass"), a.Dec("RqeAmount"), ""))
                Encumber(district, year, a("RqeAcctclass"), a.Dec("RqeAmount"))
            Next
            DataStore.Save("po_detail")
            h("PoNo") = Fixed.Zero(poNo, 6)
            h("PoRefDist") = Fixed.Zero(district, 2)
            h("PoRefYear") = Fixed.Zero(year, 2)
            ' A requisition entered remotely is released to purchasing with its PO.
            If h("Status").Trim.ToUpper = "R" Then h("RemoteReqStatus") = "R"
            DataStore.Save("po_req_header")
        End Sub

        ''' <summary>Splits a request into its 20-character key and the tagged segments after it.</summary>
        Private Shared Function Segments(ByVal text As String) As List(Of KeyValuePair(Of String, String))
            Dim list As New List(Of KeyValuePair(Of String, String))
            Dim r As Integer = 0
            Do While r + 8 <= text.Length
                Dim tag As String = text.Substring(r, 4).Trim
                Dim len As Integer
                If Not Integer.TryParse(text.Substring(r + 4, 4), len) Then Exit Do
                If tag = "" Then Exit Do
                Dim data As String = If(r + 8 + len <= text.Length, text.Substring(r + 8, len), text.Substring(r + 8))
                list.Add(New KeyValuePair(Of String, String)(tag, data))
                r += 8 + len
            Loop
            Return list
        End Function
#End Region

#Region "PO maintenance (04/09) and auto-number flag (04/06)"
        ''' <summary>
        ''' 04/09: maintains a PO for PurchaseOrder. Criteria: a 20-character key (1 action, 2-3
        ''' district, 4-5 year, 6-11 PO, 12 Y = automatic number, 13-16 account line), then tagged
        ''' segments ("POH "/"POD " + length(4) + record). Actions: A add (POH + PODs), C change the
        ''' header (POH), D delete the PO, L add a line (POD), M change a line (POD), X delete a line.
        ''' Reply: 02 with the PO number (6), 03; 04 with the error text, nothing stored.
        ''' </summary>
        <ServerCommand("GLPXCM", "04", "09")>
        Public Shared Sub MaintainPO(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As String = Fixed.Left(req.Criteria, 20)
            Dim action As String = key.Substring(0, 1).ToUpper
            Dim district As String = key.Substring(1, 2)
            Dim year As String = key.Substring(3, 2)
            Dim poNo As String = Fixed.Zero(key.Substring(5, 6), 6)
            Dim auto As Boolean = key.Substring(11, 1).ToUpper = "Y"
            Dim lineNo As String = key.Substring(12, 4).Trim
            Dim segs As List(Of KeyValuePair(Of String, String)) = Segments(If(req.Criteria.Length > 20, req.Criteria.Substring(20), ""))
            Dim header As PO_HEADER = New PO_HEADER("Initialize")
            Dim hasHeader As Boolean = False
            Dim lines As New List(Of PO_DETAIL)
            For Each s As KeyValuePair(Of String, String) In segs
                If s.Key = "POH" Then
                    header = header.FromString(s.Value, req.DataType)
                    hasHeader = True
                ElseIf s.Key = "POD" Then
                    lines.Add(New PO_DETAIL("Initialize").FromString(s.Value, req.DataType))
                End If
            Next

            Dim row As StoreRow = POHeaderRow(district, year, poNo)
            If action <> "A" AndAlso row Is Nothing Then
                reply.SendError("Error: Purchase Order " & poNo & " not found")
                Return
            End If

            Select Case action
                Case "A"
                    If Not hasHeader Then
                        reply.SendError("Error: No purchase order header sent")
                        Return
                    End If
                    If auto Then
                        If Not AutoNumbersPOs(district, year) Then
                            reply.SendError("Error: Could not automatically assign PO number")
                            Return
                        End If
                        poNo = NextPONumber(district, year)
                    ElseIf poNo.Trim("0"c) = "" Then
                        reply.SendError("Error: A PO number must be given")
                        Return
                    ElseIf row IsNot Nothing Then
                        reply.SendError("Error: Purchase Order " & poNo & " already exists")
                        Return
                    End If
                    If lines.Count = 0 Then
                        reply.SendError("Error: A purchase order needs at least one account")
                        Return
                    End If
                    row = DataStore.NewRow("po_header")
                    row("PohxDist") = Fixed.Zero(district, 2)
                    row("PohxYear") = Fixed.Zero(year, 2)
                    row("PohxNo") = poNo
                    row("PohxReqNo") = If(If(header.PohxReqNo, "").Trim = "", "000000", Fixed.Zero(header.PohxReqNo, 6))
                    row("PohxDateEnt") = DateText(AppDate(district))
                    row("PohxDatePaid") = ""
                    StoreHeader(row, header, req.UserName, district)
                    DataStore.Add("po_header", row)
                    Dim n As Integer = 0
                    For Each l As PO_DETAIL In lines
                        n += 1
                        DataStore.Rows("po_detail").Add(NewDetailRow(district, year, poNo, n, l.PodxAtAcctclass, l.PodxAtAmt, ""))
                        Encumber(district, year, l.PodxAtAcctclass, l.PodxAtAmt)
                    Next
                    DataStore.Save("po_detail")

                Case "C"
                    If Not hasHeader Then
                        reply.SendError("Error: No purchase order header sent")
                        Return
                    End If
                    StoreHeader(row, header, req.UserName, district)
                    DataStore.Save("po_header")

                Case "D"
                    Dim existing As List(Of StoreRow) = PODetailRows(district, year, poNo)
                    If existing.Any(AddressOf HasPayments) OrElse row("PohxDatePaid").Trim <> "" Then
                        reply.SendError("Error: There is payment activity on this Purchase Order, it cannot be deleted")
                        Return
                    End If
                    For Each l As StoreRow In existing
                        Encumber(district, year, l("PodxAtAcctclass"), -l.Dec("PodxAtAmt"))
                    Next
                    DataStore.Delete("po_detail", Function(x) existing.Contains(x))
                    DataStore.Delete("po_header", Function(x) x Is row)
                    ' The requisition the PO was made from no longer has a PO.
                    DataStore.Update("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), year) AndAlso Same(x("PoNo"), poNo),
                                     Sub(x)
                                         x("PoNo") = ""
                                         x("PoRefDist") = ""
                                         x("PoRefYear") = ""
                                     End Sub)

                Case "L", "M", "X"
                    Dim existing As List(Of StoreRow) = PODetailRows(district, year, poNo)
                    Dim target As StoreRow = Nothing
                    If action <> "L" Then
                        target = existing.FirstOrDefault(Function(x) Same(x("PodxAtLine"), lineNo))
                        If target Is Nothing Then
                            reply.SendError("Error: Account line " & lineNo & " not found on Purchase Order " & poNo)
                            Return
                        End If
                    End If
                    If action <> "X" AndAlso lines.Count = 0 Then
                        reply.SendError("Error: No account line sent")
                        Return
                    End If
                    Select Case action
                        Case "L"
                            Dim l As PO_DETAIL = lines(0)
                            Dim n As Integer = If(existing.Count = 0, 1, existing.Max(Function(x) x.Int("PodxAtLine")) + 1)
                            DataStore.Add("po_detail", NewDetailRow(district, year, poNo, n, l.PodxAtAcctclass, l.PodxAtAmt, ""))
                            Encumber(district, year, l.PodxAtAcctclass, l.PodxAtAmt)
                        Case "M"
                            Dim l As PO_DETAIL = lines(0)
                            If HasPayments(target) AndAlso target("PodxAtAcctclass").Trim <> l.PodxAtAcctclass.Trim Then
                                reply.SendError("Error: There is payment activity on this account, the account cannot be changed")
                                Return
                            End If
                            Encumber(district, year, target("PodxAtAcctclass"), -target.Dec("PodxAtAmt"))
                            target("PodxAtAcctclass") = l.PodxAtAcctclass.Trim
                            target("PodxAtAmt") = Amount(l.PodxAtAmt)
                            target("PodxAtStat") = If(l.PodxAtStat, "").Trim
                            Encumber(district, year, target("PodxAtAcctclass"), l.PodxAtAmt)
                            DataStore.Save("po_detail")
                        Case "X"
                            If HasPayments(target) Then
                                reply.SendError("Error: There is payment activity on this account, cannot delete")
                                Return
                            End If
                            Encumber(district, year, target("PodxAtAcctclass"), -target.Dec("PodxAtAmt"))
                            DataStore.Delete("po_detail", Function(x) x Is target)
                    End Select
                    Audit(row, req.UserName, district)
                    DataStore.Save("po_header")

                Case Else
                    reply.SendError("Error: Unknown purchase order action " & action)
                    Return
            End Select
            reply.SendRecords({poNo}, 20)
        End Sub

        ''' <summary>Writes the header fields a PO change may set (PO_HEADER of a 04/09 request).</summary>
        Private Shared Sub StoreHeader(ByVal row As StoreRow, ByVal h As PO_HEADER, ByVal userName As String, ByVal district As String)
            row("PohxDesc") = If(h.PohxDesc, "").Trim
            row("PohxDate") = DateText(h.PohxDate)
            row("PohxApprovedFlag") = If(h.PohxApprovedFlag, "").Trim
            row("PohxType") = If(h.PohxType, "").Trim
            row("PohxVeNo") = Fixed.Zero(h.PohxVeNo, 6)
            row("PohxVeAddrNo") = If(If(h.PohxVeAddrNo, "").Trim = "", "00", Fixed.Zero(h.PohxVeAddrNo, 2))
            Audit(row, userName, district)
        End Sub

        ''' <summary>
        ''' 04/06 on GLPXCM: the PO numbering of a district and year. Criteria: district (2) and
        ''' year (2) in 1-4. Reply: one 20-character record, the district and year with "AUTO" in
        ''' 8-11 when the district numbers its POs itself (po_options), blank there otherwise.
        ''' </summary>
        <ServerCommand("GLPXCM", "04", "06")>
        Public Shared Sub POAutoNumber(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim year As String = req.Crit(3, 2)
            Dim record As String = Fixed.Zero(district, 2) & Fixed.Zero(year, 2) & "   " & If(AutoNumbersPOs(district, year), "AUTO", "    ")
            reply.SendRecords({record}, 20)
        End Sub
#End Region

#Region "PO/Req cross-year synchronization (04/21, 04/22, 04/23)"
        ''' <summary>The 70-character account buffers of a PO: account (50), line amount (10), balance (10).</summary>
        Private Shared Function AccountBuffers(ByVal district As String, ByVal year As String, ByVal poNo As String) As List(Of String)
            Dim list As New List(Of String)
            For Each l As StoreRow In PODetailRows(district, year, poNo)
                Dim acct As StoreRow = DataStore.Find("account", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso x("Account").Trim = l("PodxAtAcctclass").Trim)
                Dim balance As Decimal = 0D
                If acct IsNot Nothing Then balance = acct.Dec("Budget") - acct.Dec("Encumbered") - acct.Dec("Expended")
                list.Add(Fixed.Left(l("PodxAtAcctclass").Trim, 50) & Fixed.Right(Amount(l.Dec("PodxAtAmt")), 10) & Fixed.Right(Amount(balance), 10))
            Next
            Return list
        End Function

        ''' <summary>The validate reply of 04/21 and 04/22: Y, buffer count (2), requisition (6), blank to 70, buffers.</summary>
        Private Shared Function ValidateRecord(ByVal prNo As String, ByVal buffers As List(Of String)) As String
            Return Fixed.Left("Y" & Fixed.Zero(buffers.Count, 2) & Fixed.Zero(prNo, 6), 70) & String.Join("", buffers)
        End Function

        ''' <summary>The prior-year requisition a PO without requisition came from (po_req_header.PoNo).</summary>
        Private Shared Function PriorYearRequisition(ByVal district As String, ByVal year As String, ByVal poNo As String) As StoreRow
            Dim prior As String = Fixed.Zero(CInt(MainHandlers.Year2(year)) - 1, 2)
            Return DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), prior) AndAlso Same(x("PoNo"), poNo) AndAlso
                                                             x("RemoteReqStatus").Trim.ToUpper <> "X")
        End Function

        ''' <summary>
        ''' 04/21: PO/Req cross-year synchronize. Criteria: district (3), fiscal year (4), PO (6),
        ''' Y = update / N = validate, calling requisition (6, the prior year's). A PO of the year
        ''' without requisition may be synchronized with the prior year's requisition that had the
        ''' same PO number. Validate: 02 "Y", account count (2), that requisition (6), from 71 one
        ''' 70-character buffer per PO account line; 04 with the reason when it may not. Update:
        ''' copies the prior year's requisition (header and RequisitionTables) into the PO's year, under
        ''' its own number when free (else the next one), and links the PO to it; 02 with the new
        ''' requisition number.
        ''' </summary>
        <ServerCommand("GLPXCM", "04", "21")>
        Public Shared Sub CopyPO(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim year As String = MainHandlers.Year2(req.Crit(4, 4))
            Dim poNo As String = Fixed.Zero(req.Crit(8, 6), 6)
            Dim update As Boolean = req.Crit(14, 1).ToUpper = "Y"
            Dim calling As String = req.Crit(15, 6)

            Dim po As StoreRow = POHeaderRow(district, year, poNo)
            If po Is Nothing Then
                reply.SendError("Error: Purchase Order " & poNo & " not found in fiscal year " & req.Crit(4, 4))
                Return
            End If
            If po("PohxReqNo").Trim.Trim("0"c) <> "" Then
                reply.SendError("Error: Purchase Order " & poNo & " already has requisition " & Fixed.Zero(po("PohxReqNo"), 6))
                Return
            End If
            Dim source As StoreRow = PriorYearRequisition(district, year, poNo)
            If update AndAlso calling.Trim("0"c) <> "" AndAlso (source Is Nothing OrElse Not Same(source("PrNo"), calling)) Then
                Dim prior As String = Fixed.Zero(CInt(year) - 1, 2)
                source = ReqHeaderRow(district, prior, calling)
            End If
            If source Is Nothing Then
                reply.SendError("Error: No requisition of the prior fiscal year has Purchase Order " & poNo)
                Return
            End If

            If Not update Then
                reply.SendRecords({ValidateRecord(source("PrNo"), AccountBuffers(district, year, poNo))}, 70 + 70 * PODetailRows(district, year, poNo).Count)
                Return
            End If

            Dim newNo As String = Fixed.Zero(source("PrNo"), 6)
            If ReqHeaderRow(district, year, newNo) IsNot Nothing Then
                Do
                    newNo = Fixed.Zero(DataStore.NextNumber(Fixed.Zero(district, 2), RequisitionCounter), 6)
                Loop While ReqHeaderRow(district, year, newNo) IsNot Nothing
            End If
            Dim sourceYear As String = source("PrRefYear").Trim
            Dim copy As StoreRow = source.Copy
            copy("PrRefYear") = Fixed.Zero(year, 2)
            copy("PrNo") = newNo
            copy("PoNo") = poNo
            copy("PoRefDist") = Fixed.Zero(district, 2)
            copy("PoRefYear") = Fixed.Zero(year, 2)
            copy("CreatedFromReqNo") = Fixed.Zero(source("PrNo"), 6)
            copy("QueueCode") = ""
            copy("DateAdded") = DateText(AppDate(district))
            DataStore.Add("po_req_header", copy)
            For Each t As String() In RequisitionTables
                CopyRows(t(0), t(1), t(2), t(3), district, sourceYear, source("PrNo"), year, newNo)
            Next
            po("PohxReqNo") = newNo
            Audit(po, req.UserName, district)
            DataStore.Save("po_header")
            reply.SendRecords({Fixed.Left("Y00" & newNo, 70)}, 70)
        End Sub

        ''' <summary>The counter (DataStore.NextNumber) requisition numbers come from.</summary>
        Public Const RequisitionCounter As String = "REQ"

        ''' <summary>The tables (req's) that hold a requisition beside its header: table, district, year and number columns.</summary>
        Private Shared ReadOnly RequisitionTables As String()() = {
            New String() {"po_req_item", "RefDist", "RefYear", "PrNo"},
            New String() {"po_req_desc", "RefDist", "RefYear", "PrNo"},
            New String() {"po_req_msg", "RefDist", "RefYear", "PrNo"},
            New String() {"po_req_acct", "RefDist", "RefYear", "PrNo"},
            New String() {"po_req_addtl", "RefDist", "GlplRefYear", "GlplNo"},
            New String() {"d_req_enc", "RqeDist", "RqeYear", "RqeNo"}}

        ''' <summary>Copies the rows of one requisition in a table to another year and number.</summary>
        Private Shared Sub CopyRows(ByVal table As String, ByVal distCol As String, ByVal yearCol As String, ByVal noCol As String, ByVal district As String,
                                    ByVal fromYear As String, ByVal fromNo As String, ByVal toYear As String, ByVal toNo As String)
            Dim rows As List(Of StoreRow) = DataStore.FindAll(table, Function(x) Same(x(distCol), district) AndAlso Same(x(yearCol), fromYear) AndAlso Same(x(noCol), fromNo))
            If rows.Count = 0 Then Return
            For Each r As StoreRow In rows
                Dim c As StoreRow = r.Copy
                c(yearCol) = Fixed.Zero(toYear, 2)
                c(noCol) = Fixed.Zero(toNo, 6)
                DataStore.Rows(table).Add(c)
            Next
            DataStore.Save(table)
        End Sub

        ''' <summary>
        ''' 04/22: remove the synchronization. Criteria: district (3), fiscal year (4), PO (6), Y =
        ''' update / N = validate. Only a PO whose requisition was made by 04/21 (CreatedFromReqNo)
        ''' qualifies. Validate: 02 as for 04/21; 04 with the reason. Update: deletes that
        ''' requisition copy (header and RequisitionTables) and unlinks the PO.
        ''' </summary>
        <ServerCommand("GLPXCM", "04", "22")>
        Public Shared Sub UnCopyPO(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim year As String = MainHandlers.Year2(req.Crit(4, 4))
            Dim poNo As String = Fixed.Zero(req.Crit(8, 6), 6)
            Dim update As Boolean = req.Crit(14, 1).ToUpper = "Y"

            Dim po As StoreRow = POHeaderRow(district, year, poNo)
            If po Is Nothing Then
                reply.SendError("Error: Purchase Order " & poNo & " not found in fiscal year " & req.Crit(4, 4))
                Return
            End If
            Dim prNo As String = po("PohxReqNo").Trim
            Dim copy As StoreRow = If(prNo.Trim("0"c) = "", Nothing, ReqHeaderRow(district, year, prNo))
            If copy Is Nothing OrElse copy("CreatedFromReqNo").Trim.Trim("0"c) = "" Then
                reply.SendError("Error: Purchase Order " & poNo & " was not synchronized with a prior year requisition")
                Return
            End If
            If Not update Then
                reply.SendRecords({ValidateRecord(prNo, AccountBuffers(district, year, poNo))}, 70 + 70 * PODetailRows(district, year, poNo).Count)
                Return
            End If
            DataStore.Delete("po_req_header", Function(x) x Is copy)
            For Each t As String() In RequisitionTables
                DataStore.Delete(t(0), Function(x) Same(x(t(1)), district) AndAlso Same(x(t(2)), year) AndAlso Same(x(t(3)), prNo))
            Next
            po("PohxReqNo") = "000000"
            Audit(po, req.UserName, district)
            DataStore.Save("po_header")
            reply.SendRecords({Fixed.Left("Y00" & Fixed.Zero(prNo, 6), 70)}, 70)
        End Sub

        ''' <summary>
        ''' 04/23: the POs a mass synchronization can do. Criteria: district (3), to year (4), from
        ''' year (4), the from year before the to year. Reply: 129-character records, one per PO of
        ''' the to year without requisition whose number a from-year requisition carries: district
        ''' (3), to year (4), PO (6), that requisition (6), PO date (10), description (30), vendor
        ''' (6), vendor name (30), site (4), site name (30).
        ''' </summary>
        <ServerCommand("GLPXCM", "04", "23")>
        Public Shared Sub MassSyncSearch(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim toYear4 As String = req.Crit(4, 4)
            Dim toYear As String = MainHandlers.Year2(toYear4)
            Dim fromYear As String = MainHandlers.Year2(req.Crit(8, 4))
            If toYear4 = "" OrElse req.Crit(8, 4) = "" Then
                reply.SendError("Error: A from and a to fiscal year must be chosen")
                Return
            End If
            If CInt(fromYear) >= CInt(toYear) Then
                reply.SendError("Error: The From Year must be before the To Year")
                Return
            End If
            Dim records As New List(Of String)
            For Each po As StoreRow In DataStore.FindAll("po_header", Function(x) Same(x("PohxDist"), district) AndAlso Same(x("PohxYear"), toYear) AndAlso
                                                                              x("PohxReqNo").Trim.Trim("0"c) = "").OrderBy(Function(x) x("PohxNo").Trim)
                Dim source As StoreRow = DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), fromYear) AndAlso
                                                                                  Same(x("PoNo"), po("PohxNo")) AndAlso x("RemoteReqStatus").Trim.ToUpper <> "X")
                If source Is Nothing Then Continue For
                Dim vendor As StoreRow = DataStore.Find("vendor", Function(x) Same(x("District"), district) AndAlso Same(x("No"), po("PohxVeNo")))
                Dim site As StoreRow = DataStore.Find("location", Function(x) Same(x("District"), district) AndAlso Same(x("No"), source("Site")))
                records.Add(Fixed.Zero(district, 3) & Fixed.Left(toYear4, 4) & Fixed.Zero(po("PohxNo"), 6) & Fixed.Zero(source("PrNo"), 6) &
                            Fixed.Left(MainHandlers.ShowDate(po("PohxDate")), 10) & Fixed.Left(po("PohxDesc"), 30) & Fixed.Zero(po("PohxVeNo"), 6) &
                            Fixed.Left(If(vendor Is Nothing, "", vendor("Name")), 30) & Fixed.Left(source("Site").Trim, 4) & Fixed.Left(If(site Is Nothing, "", site("Name")), 30))
            Next
            reply.SendRecords(records, 129)
        End Sub
#End Region

#Region "Assigning POs (05/20, 03/13)"
        ''' <summary>The requisitions of a district and year waiting at a queue that assigns POs.</summary>
        Private Shared Function WaitingForPO(ByVal district As String, ByVal year As String) As List(Of StoreRow)
            Dim poQueues As List(Of String) = DataStore.FindAll("m_req_queue", Function(q) Same(q("District"), district) AndAlso q("AssignPO").Trim.ToUpper = "Y").
                                                  Select(Function(q) q("RqqeQueue").Trim.ToUpper).ToList
            Dim waiting As New List(Of StoreRow)
            For Each s As StoreRow In DataStore.FindAll("route", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso
                                                                     x("Status").Trim.ToUpper = "W" AndAlso poQueues.Contains(x("Queue").Trim.ToUpper))
                Dim h As StoreRow = ReqHeaderRow(district, year, s("PrNo"))
                If h Is Nothing OrElse h("RemoteReqStatus").Trim.ToUpper = "X" OrElse h("PoNo").Trim.Trim("0"c) <> "" Then Continue For
                If Not waiting.Contains(h) Then waiting.Add(h)
            Next
            Return waiting
        End Function

        ''' <summary>
        ''' 05/20: the requisitions a buyer can give POs to at once. Criteria: district (3), year
        ''' (4), site (4, blank for all), buyer (4, blank for all), the user's site (4). Reply:
        ''' 77-character records: requisition (6), vendor name (30), amount (14), date added (10),
        ''' submitted by (8), site (4), buyer (5).
        ''' </summary>
        <ServerCommand("GLPXCM", "05", "20")>
        Public Shared Sub AssignSearch(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim year As String = MainHandlers.Year2(req.Crit(4, 4))
            Dim site As String = req.Crit(8, 4)
            Dim buyer As String = req.Crit(12, 4)
            Dim records As New List(Of String)
            For Each h As StoreRow In WaitingForPO(district, year).OrderBy(Function(x) x("PrNo").Trim)
                If site <> "" AndAlso Not Same(h("Site"), site) Then Continue For
                If buyer <> "" AndAlso Not Same(h("BuyerCode"), buyer) Then Continue For
                Dim vendor As StoreRow = DataStore.Find("vendor", Function(x) Same(x("District"), district) AndAlso Same(x("No"), h("RemoteVeNo")))
                records.Add(Fixed.Zero(h("PrNo"), 6) & Fixed.Left(If(vendor Is Nothing, "", vendor("Name")), 30) &
                            Fixed.Right(MainHandlers.RequisitionAmount(district, year, h("PrNo")).ToString("#,##0.00", Inv), 14) &
                            Fixed.Left(MainHandlers.ShowDate(h("DateAdded")), 10) & Fixed.Left(h("AuditId").Trim, 8) & Fixed.Left(h("Site").Trim, 4) &
                            Fixed.Left(h("BuyerCode").Trim, 5))
            Next
            reply.SendRecords(records, 77)
        End Sub

        ''' <summary>
        ''' 03/13: assigns the PO of the queue's requisition (frmAssignPONote). Criteria: Key18 of
        ''' the queue row (1-18), referred flag (19), "Y" in 28 with the PO number in 29-34 when the
        ''' user typed it, the number of comment lines (35-36) and the lines (50 each from 37).
        ''' Reply: 02 with the Key18, the requisition and the PO number in 51-56; 03. 04 with the
        ''' error text ("Error: Could not automatically assign PO number" when the district does not
        ''' number its POs and none was typed).
        ''' </summary>
        <ServerCommand("GLPXCM", "03", "13")>
        Public Shared Sub AssignQueuePO(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As String = Fixed.Left(req.Criteria, 18)
            Dim stepRow As StoreRow = DataStore.Find("route", Function(x) MainHandlers.RouteKey(x) = key)
            If stepRow Is Nothing OrElse stepRow("Status").Trim.ToUpper <> "W" Then
                reply.SendError("Error: The requisition is no longer waiting in this queue")
                Return
            End If
            Dim queue As StoreRow = DataStore.Find("m_req_queue", Function(q) Same(q("District"), stepRow("District")) AndAlso Same(q("RqqeQueue"), stepRow("Queue")))
            If queue Is Nothing OrElse queue("AssignPO").Trim.ToUpper <> "Y" Then
                reply.SendError("Error: Queue " & stepRow("Queue").Trim & " does not assign PO numbers")
                Return
            End If
            Dim manual As String = If(req.Crit(28, 1).ToUpper = "Y", req.Crit(29, 6), "")
            Dim lines As Integer = 0
            Integer.TryParse(req.Crit(35, 2), lines)
            Dim comments As New List(Of String)
            For i As Integer = 0 To Math.Min(lines, 10) - 1
                If 37 + i * 50 > req.Criteria.Length Then Exit For
                comments.Add(Mid(req.Criteria, 37 + i * 50, 50).TrimEnd)
            Next
            Dim errorText As String = ""
            Dim poNo As String = AssignPO(stepRow("District"), stepRow("Year"), stepRow("PrNo"), manual, req.UserName, errorText, comments)
            If poNo = "" Then
                reply.SendError(errorText)
                Return
            End If
            reply.SendRecords({Fixed.Left(key & Fixed.Zero(stepRow("PrNo"), 6), 50) & poNo}, 60)
        End Sub
#End Region

#Region "Ship-to address (12/01)"
        ''' <summary>
        ''' 12/01 on GLPXCM: one ship-to address of the district. Criteria: district (2), ship-to
        ''' number (4). Reply: the D_SHIP_ADDRESS record; none when it is not stored.
        ''' </summary>
        <ServerCommand("GLPXCM", "12", "01")>
        Public Shared Sub ShipAddress(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim no As String = req.Crit(3, 4)
            Dim records As New List(Of String)
            Dim row As StoreRow = DataStore.Find("d_ship_address", Function(x) Same(x("District"), district) AndAlso Same(x("No"), no))
            If row IsNot Nothing Then
                Dim s As New D_SHIP_ADDRESS("Initialize")
                s.DsdRefDist = Fixed.Zero(row("District"), 2)
                s.DsdNo = Fixed.Zero(row("No"), 4)
                s.DsdDiNo = Fixed.Zero(row("DiNo"), 2)
                For i As Integer = 0 To 5
                    s.DsdShipText(i) = row("Text" & (i + 1).ToString)
                Next
                records.Add(s.AsString(req.DataType))
            End If
            reply.SendRecords(records, D_SHIP_ADDRESS.GetSize(req.DataType))
        End Sub
#End Region

#Region "Forms to vendor (08/01, 08/02)"
        ''' <summary>
        ''' 08/01 on GLPXCM: the forms (PDFs) of a PO. Criteria: district (3), PO (6), fiscal year
        ''' (4), record type (1: P = PO forms, C = change order forms). Reply: 162-character records:
        ''' key (9), fiscal year (4), document (9), document date (10), description (60), file type
        ''' (4), upload date (10), times viewed (4), user (30), last view date (10) and time (5), 3
        ''' blank, page count (4).
        ''' </summary>
        <ServerCommand("GLPXCM", "08", "01")>
        Public Shared Sub GetPDFForms(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim poNo As String = req.Crit(4, 6)
            Dim year As String = req.Crit(10, 4)
            Dim recType As String = req.Crit(14, 1)
            Dim records As New List(Of String)
            For Each f As StoreRow In DataStore.FindAll("po_forms", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), MainHandlers.Year2(year)) AndAlso
                                                                          Same(x("PONo"), poNo) AndAlso Same(x("RecType"), recType)).OrderBy(Function(x) x("DocID").Trim)
                records.Add(Fixed.Zero(f("Key"), 9) & Fixed.Left("20" & MainHandlers.Year2(f("Year")), 4) &
                            Fixed.Zero(f("DocID"), 9) & Fixed.Left(MainHandlers.ShowDate(f("DocDate")), 10) & Fixed.Left(f("Description"), 60) &
                            Fixed.Left(f("FileType").Trim, 4) & Fixed.Left(MainHandlers.ShowDate(f("UploadDate")), 10) & Fixed.Right(f.Int("TimesViewed").ToString, 4) &
                            Fixed.Left(f("UserID").Trim, 30) & Fixed.Left(MainHandlers.ShowDate(f("LastViewDate")), 10) & Fixed.Left(f("LastViewTime").Trim, 5) &
                            "   " & Fixed.Right(f.Int("PageCount").ToString, 4))
            Next
            reply.SendRecords(records, 162)
        End Sub

        ''' <summary>Size of the file records of 08/02.</summary>
        Public Const PDFRecordSize As Integer = 512

        ''' <summary>
        ''' 08/02 on GLPXCM: one form's file. Criteria: district (3), document (9), fiscal year (4),
        ''' key (9), record type (1). Reply: 02 messages of 512-character records, the first the
        ''' header (file type (4), file size (13)), then the file's bytes one character each, the last
        ''' piece in a message of its own record size; 03.
        ''' The view is counted (times viewed, last view date, time and user).
        ''' </summary>
        <ServerCommand("GLPXCM", "08", "02")>
        Public Shared Sub RetrievePDFForm(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim docID As String = req.Crit(4, 9)
            Dim year As String = MainHandlers.Year2(req.Crit(13, 4))
            Dim key As String = req.Crit(17, 9)
            Dim recType As String = req.Crit(26, 1)
            Dim f As StoreRow = DataStore.Find("po_forms", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso Same(x("DocID"), docID) AndAlso
                                                                 (key = "" OrElse Same(x("Key"), key)) AndAlso (recType = "" OrElse Same(x("RecType"), recType)))
            If f Is Nothing Then
                reply.SendError("Error: Form " & docID & " not found")
                Return
            End If
            Dim bytes() As Byte
            Try
                bytes = Convert.FromBase64String(f("Content").Trim)
            Catch ex As FormatException
                reply.SendError("Error: The file of form " & docID & " is damaged")
                Return
            End Try
            Dim records As New List(Of String)
            records.Add(Fixed.Left(f("FileType").Trim, 4) & Fixed.Right(bytes.Length.ToString, 13))
            Dim text As String = System.Text.Encoding.GetEncoding(28591).GetString(bytes)
            Dim full As Integer = text.Length - text.Length Mod PDFRecordSize
            For i As Integer = 0 To full - 1 Step PDFRecordSize
                records.Add(text.Substring(i, PDFRecordSize))
            Next
            f("TimesViewed") = (f.Int("TimesViewed") + 1).ToString
            f("UserID") = req.UserName
            f("LastViewDate") = DateText(AppDate(district))
            f("LastViewTime") = Now.ToString("HH:mm", Inv)
            DataStore.Save("po_forms")
            reply.Start(PDFRecordSize)
            reply.Data(records, PDFRecordSize)
            ' The last piece goes alone, as a record of its own length, so the file ends where it ends.
            If full < text.Length Then reply.Message("02", text.Substring(full), text.Length - full, 1)
            reply.Done(PDFRecordSize)
        End Sub
#End Region

    End Class

End Namespace
