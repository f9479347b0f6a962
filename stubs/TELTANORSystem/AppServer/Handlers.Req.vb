' Part of the application-server stand-in: the handlers of the requisition area. First the look-ups that
' the requisition, purchase order and change order forms share: the vendor 50/21 and its additional
' addresses 50/04, the program options 09/04, ship-to addresses 13/01, commodity codes 13/02, the message
' library 13/03, routing groups 13/04, warehouses 13/07, the edit-PO-type flag 12/02, budget checking
' 32/01 and funds verification 32/03, and the PO assignment 05/16. See the API at the top of
' AppServer.vb; the tables are described in the header comments of stubs/data/<table>.tsv.

Imports System.Globalization
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.AppServer

    Public NotInheritable Class ReqHandlers

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ''' <summary>Length of a vendor additional address record (50/04).</summary>
        Public Const VendorAddressRecordSize As Integer = 282

        Private Sub New()
        End Sub

#Region "Helpers"
        Private Shared Function Same(ByVal a As String, ByVal b As String) As Boolean
            Return MainHandlers.Same(a, b)
        End Function

        ''' <summary>Today as YYYYMMDD (the stand-in's business date is the machine's date).</summary>
        Private Shared Function Today8() As String
            Return Date.Today.ToString("yyyyMMdd", Inv)
        End Function

        ''' <summary>A zero-filled number of a text, or "" when the text holds no digit.</summary>
        Private Shared Function Digits(ByVal s As String) As String
            Return New String(If(s, "").Where(Function(c) Char.IsLetterOrDigit(c)).ToArray)
        End Function
#End Region

#Region "Vendor (50/21, 50/04)"
        ''' <summary>The stored vendor of a district, or Nothing.</summary>
        Public Shared Function VendorRow(ByVal district As String, ByVal vendorNo As String) As StoreRow
            If vendorNo.Trim = "" Then Return Nothing
            Return DataStore.Find("vendor", Function(x) Same(x("District"), district) AndAlso Same(x("No"), vendorNo))
        End Function

        ''' <summary>The VENDOR record of a vendor row.</summary>
        Public Shared Function VendorRecord(ByVal row As StoreRow) As VENDOR
            Dim v As New VENDOR("Initialize")
            v.No = Fixed.Zero(row("No"), 6)
            v.Name = row("Name")
            v.Addr1 = row("Addr1")
            v.Addr2 = row("Addr2")
            v.Addr3 = row("Addr3")
            v.City = row("City")
            v.State = row("State")
            v.Zip = row("Zip")
            v.Rname = row("Rname")
            v.Raddr1 = row("Raddr1")
            v.Raddr2 = row("Raddr2")
            v.Raddr3 = row("Raddr3")
            v.Rcity = row("Rcity")
            v.Rstate = row("Rstate")
            v.Rzip = row("Rzip")
            v.Deleted = row("Deleted")
            v.ShipPct = row("ShipPct")
            Return v
        End Function

        ''' <summary>
        ''' 50/21: a vendor. Criteria: district (2) and vendor number (6, zero-filled or as typed).
        ''' Reply: the VENDOR record, or 04 "Vendor ... not on file" when the district has no such
        ''' vendor. A vendor marked deleted is still answered (the forms test its Deleted flag).
        ''' </summary>
        <ServerCommand("*", "50", "21")>
        Public Shared Sub GetVendor(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim vendorNo As String = req.Crit(3, 6)
            Dim row As StoreRow = VendorRow(district, vendorNo)
            If row Is Nothing Then
                reply.SendError("Vendor " & vendorNo & " is not on file.")
                Return
            End If
            reply.SendRecords({VendorRecord(row).AsString(req.DataType)}, VENDOR.GetSize(req.DataType))
        End Sub

        ''' <summary>
        ''' 50/04: the additional addresses of a vendor. Criteria: district (2), vendor (6) and
        ''' address number (2; blank for all). Reply: 282-character records (GlobalServerCalls.
        ''' VendorAddtlAddressRecord): district 2, vendor 6, address 2, name 30, address lines 3 x 30,
        ''' city 18, state 2, zip 10, comment 50, type 2, parameter data 50, audit date 8, id 4,
        ''' time 8; by address number.
        ''' </summary>
        <ServerCommand("*", "50", "04")>
        Public Shared Sub GetVendorAddresses(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim vendorNo As String = req.Crit(3, 6)
            Dim addressNo As String = req.Crit(9, 2)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("vendor_address", Function(x) Same(x("District"), district) AndAlso Same(x("VendorNo"), vendorNo) AndAlso
                                                                          (addressNo = "" OrElse Same(x("AddressNo"), addressNo))).OrderBy(Function(x) x("AddressNo").Trim)
                records.Add(Fixed.Zero(r("District"), 2) & Fixed.Zero(r("VendorNo"), 6) & Fixed.Zero(r("AddressNo"), 2) &
                            Fixed.Left(r("Name"), 30) & Fixed.Left(r("Address1"), 30) & Fixed.Left(r("Address2"), 30) & Fixed.Left(r("Address3"), 30) &
                            Fixed.Left(r("City"), 18) & Fixed.Left(r("State"), 2) & Fixed.Left(r("Zip"), 10) & Fixed.Left(r("Comment"), 50) &
                            Fixed.Left(r("Type"), 2) & Fixed.Left(r("ParmData"), 50) & Fixed.Zero(If(r("AuditDate").Trim = "", "0", r("AuditDate")), 8) &
                            Fixed.Left(r("AuditId"), 4) & Fixed.Zero(If(r("AuditTime").Trim = "", "0", r("AuditTime")), 8))
            Next
            reply.SendRecords(records, VendorAddressRecordSize)
        End Sub
#End Region

#Region "Program options (09/04, 12/02)"
        ''' <summary>The program option row of a district, or Nothing.</summary>
        Public Shared Function ProgramOption(ByVal district As String, ByVal program As String) As StoreRow
            Return DataStore.Find("program_options", Function(x) Same(x("District"), district) AndAlso String.Equals(x("Program").Trim, program.Trim, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>
        ''' 09/04: a program option. Criteria: district (2) and option id (6). Reply: the
        ''' PROGRAM_OPTION record; none when the district has no such option (the callers then keep
        ''' their own value or say the substitute text does not exist).
        ''' </summary>
        <ServerCommand("*", "09", "04")>
        Public Shared Sub GetProgramOption(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim row As StoreRow = ProgramOption(req.Crit(1, 2), req.Crit(3, 6))
            Dim records As New List(Of String)
            If row IsNot Nothing Then
                Dim o As New PROGRAM_OPTION("Initialize")
                o.Data = row("Data")
                records.Add(o.AsString(req.DataType))
            End If
            reply.SendRecords(records, PROGRAM_OPTION.GetSize(req.DataType))
        End Sub

        ''' <summary>
        ''' 12/02: the edit-PO-type flag of a district. Criteria: the district (as many characters as
        ''' the caller has, unpadded) followed by "PXENCM". Reply: one 1-character record, the
        ''' EditPOType of the district's PXENCM option; none when not stored (the callers keep "N").
        ''' </summary>
        <ServerCommand("*", "12", "02")>
        Public Shared Sub GetEditPOType(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim criteria As String = req.Criteria.Trim
            Dim at As Integer = criteria.IndexOf("PXENCM", StringComparison.OrdinalIgnoreCase)
            Dim district As String = If(at > 0, criteria.Substring(0, at), criteria)
            Dim row As StoreRow = ProgramOption(district, "PXENCM")
            Dim records As New List(Of String)
            If row IsNot Nothing AndAlso row("EditPOType").Trim <> "" Then records.Add(Fixed.Left(row("EditPOType").Trim.ToUpper, 1))
            reply.SendRecords(records, 1)
        End Sub
#End Region

#Region "Ship-to, commodities, messages, routing groups, warehouses (13/01-13/04, 13/07)"
        ''' <summary>
        ''' 13/01: the ship-to addresses of a district. Criteria: district (2). Reply: D_SHIP_ADDRESS
        ''' records by number.
        ''' </summary>
        <ServerCommand("*", "13", "01")>
        Public Shared Sub GetShipAddresses(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("d_ship_address", Function(x) Same(x("District"), district)).OrderBy(Function(x) x("No").Trim)
                Dim a As New D_SHIP_ADDRESS("Initialize")
                a.DsdRefDist = Fixed.Zero(r("District"), 2)
                a.DsdNo = Fixed.Zero(r("No"), 4)
                a.DsdDiNo = Fixed.Zero(If(r("DiNo").Trim = "", r("District"), r("DiNo")), 2)
                For i As Integer = 0 To 5
                    a.DsdShipText(i) = r("Text" & (i + 1).ToString)
                Next
                records.Add(a.AsString(req.DataType))
            Next
            reply.SendRecords(records, D_SHIP_ADDRESS.GetSize(req.DataType))
        End Sub

        ''' <summary>
        ''' 13/02: the commodity codes of a district. Criteria: district (2). Reply: M_COMMODITY
        ''' records by code.
        ''' </summary>
        <ServerCommand("*", "13", "02")>
        Public Shared Sub GetCommodities(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("m_commodity", Function(x) Same(x("District"), district)).OrderBy(Function(x) x("Code").Trim)
                Dim c As New M_COMMODITY("Initialize")
                c.CmtDist = Fixed.Zero(r("District"), 2)
                c.CmtCode = r("Code").Trim
                c.CmtName = r("Name")
                c.CmtNameAbbr = r("NameAbbr")
                Dim d As Date
                If Date.TryParseExact(r("AuditDate").Trim, "yyyyMMdd", Inv, DateTimeStyles.None, d) Then c.CmtAuditDate = d
                c.CmtAuditId = r("AuditId")
                c.CmtAuditTime = r.Int("AuditTime")
                records.Add(c.AsString(req.DataType))
            Next
            reply.SendRecords(records, M_COMMODITY.GetSize(req.DataType))
        End Sub

        ''' <summary>
        ''' 13/03: the message library of a district. Criteria: district (2) and the kind (2, "PO").
        ''' Reply: D_MSG_LIBRARY records (id and up to ten 60-character lines) by id.
        ''' </summary>
        <ServerCommand("*", "13", "03")>
        Public Shared Sub GetMessageLibrary(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim kind As String = req.Crit(3, 2)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("d_msg_library", Function(x) Same(x("District"), district) AndAlso
                                                                          (kind = "" OrElse String.Equals(x("Kind").Trim, kind, StringComparison.OrdinalIgnoreCase))).OrderBy(Function(x) x("MsgId").Trim)
                Dim m As New D_MSG_LIBRARY("Initialize")
                m.MsgId = r("MsgId").Trim
                Dim lines() As String = r("Text").Replace(vbCr, "").Split(ControlChars.Lf)
                For i As Integer = 0 To Math.Min(lines.Length, 10) - 1
                    m.MsgTxt(i) = lines(i)
                Next
                records.Add(m.AsString(req.DataType))
            Next
            reply.SendRecords(records, D_MSG_LIBRARY.GetSize(req.DataType))
        End Sub

        ''' <summary>
        ''' 13/04: the routing groups the logged-on user may route through. Criteria: district (2).
        ''' Reply: D_REQ_USER_GROUP records (Primary Y marks the user's default group).
        ''' </summary>
        <ServerCommand("*", "13", "04")>
        Public Shared Sub GetRoutingGroups(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("d_req_user_group", Function(x) Same(x("District"), district) AndAlso Same(x("UserName"), req.UserName))
                Dim g As New D_REQ_USER_GROUP("Initialize")
                g.RqugDiUser = Fixed.Zero(r("District"), 2)
                g.RqugUser = r("UserName").Trim
                g.RqugGroup = r("Group").Trim
                g.RqugPrimary = Fixed.Left(r("Primary").Trim.ToUpper, 1)
                records.Add(g.AsString(req.DataType))
            Next
            reply.SendRecords(records, D_REQ_USER_GROUP.GetSize(req.DataType))
        End Sub

        ''' <summary>
        ''' 13/07: the stores warehouses of a district. Criteria: district (3) and four-digit year.
        ''' Reply: STRSYS.WAREHOUSE records by number.
        ''' </summary>
        <ServerCommand("*", "13", "07")>
        Public Shared Sub GetWarehouses(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("warehouse", Function(x) Same(x("District"), district)).OrderBy(Function(x) x("No").Trim)
                Dim w As New TELTANORSystem.Databases.STRSYS.WAREHOUSE("Initialize")
                w.DiNo = Fixed.Zero(r("District"), 3)
                w.No = Fixed.Zero(r("No"), 2)
                w.Name = r("Name")
                w.NameAbbr = r("NameAbbr")
                records.Add(w.AsString(req.DataType))
            Next
            reply.SendRecords(records, TELTANORSystem.Databases.STRSYS.WAREHOUSE.GetSize(req.DataType))
        End Sub
#End Region

#Region "Budget checking (32/01, 32/03)"
        ''' <summary>The account row of a district and year (plain account, delimiters ignored), or Nothing.</summary>
        Public Shared Function AccountRow(ByVal district As String, ByVal year As String, ByVal account As String) As StoreRow
            Dim plain As String = Digits(account)
            If plain = "" Then Return Nothing
            Return DataStore.Find("account", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso
                                                  String.Equals(Digits(x("Account")), plain, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Budget - Encumbered - Expended of an account row.</summary>
        Public Shared Function AccountBalance(ByVal row As StoreRow) As Decimal
            Return row.Dec("Budget") - row.Dec("Encumbered") - row.Dec("Expended")
        End Function

        ''' <summary>
        ''' 32/01: starts budget checking for a district and year. Criteria: district (2), year (2),
        ''' a space and the calling program. Reply: a single message (the callers act on the first):
        ''' 03 when the district's fiscal year is on file, 04 with the reason otherwise.
        ''' </summary>
        <ServerCommand("*", "32", "01")>
        Public Shared Sub InitBudgetCheck(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim year As String = req.Crit(3, 2)
            Dim d As StoreRow = DataStore.Find("district_years", Function(x) Same(x("District"), district) AndAlso Same(x("YrNo"), year))
            If d Is Nothing Then
                reply.Fail("Budget checking cannot start: district " & district & " has no fiscal year " & year & ".")
            Else
                reply.Done(0)
            End If
        End Sub

        ''' <summary>
        ''' 32/03: funds verification of an amount charged to an account. Criteria: district (3),
        ''' four-digit year, account (50), amount (16, cents, zero-filled, "-" for a credit), budget
        ''' check option (1: S soft, H hard, other = the district's post flag, N none) and the
        ''' calling program (8). Reply: 01, then 03 whose text is the criteria's first 67 characters
        ''' followed by the status at 68-69: OK enough balance; NA not checked; LE the account is
        ''' locked (inactive or closed to purchasing); SE the account lacks the amount but its
        ''' fund/object summary has it; BW/BE the summary lacks it too (soft/hard posting). 04 when
        ''' the account is not on file.
        ''' </summary>
        <ServerCommand("*", "32", "03")>
        Public Shared Sub FundsVerification(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim year As String = MainHandlers.Year2(req.Crit(4, 4))
            Dim account As String = req.Crit(8, 50)
            Dim amountText As String = req.Crit(58, 16)
            Dim checkOption As String = req.Crit(74, 1).ToUpper
            Dim amount As Decimal = 0D
            Decimal.TryParse(amountText.Replace("-", ""), NumberStyles.None, Inv, amount)
            amount /= 100D
            If amountText.Contains("-") Then amount = -amount

            Dim row As StoreRow = AccountRow(district, year, account)
            If row Is Nothing Then
                reply.SendError("Account " & account & " is not on file for year " & year & ".")
                Return
            End If
            If checkOption = "" OrElse (checkOption <> "S" AndAlso checkOption <> "H" AndAlso checkOption <> "N") Then
                Dim d As StoreRow = DataStore.Find("district_years", Function(x) Same(x("District"), district) AndAlso Same(x("YrNo"), year))
                Dim flag As String = If(d Is Nothing, "", d("ActbalFlag").Trim.ToUpper)
                checkOption = If(flag.StartsWith("P") AndAlso flag.Length > 1, flag.Substring(1, 1), "N")
            End If

            Dim status As String
            If checkOption = "N" Then
                status = "NA"
            ElseIf row("Status").Trim.ToUpper = "I" OrElse row("PO").Trim.ToUpper = "N" Then
                status = "LE"
            ElseIf amount <= AccountBalance(row) Then
                status = "OK"
            Else
                ' The summary: the accounts of the same fund and object (the district layout's
                ' first two fields, Fund(2) Object(4)).
                Dim key As String = Digits(row("Account"))
                key = key.Substring(0, Math.Min(6, key.Length))
                Dim summary As Decimal = 0D
                For Each a As StoreRow In DataStore.FindAll("account", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year) AndAlso
                                                                           Digits(x("Account")).StartsWith(key))
                    summary += AccountBalance(a)
                Next
                If amount <= summary Then
                    status = "SE"
                ElseIf checkOption = "H" Then
                    status = "BE"
                Else
                    status = "BW"
                End If
            End If
            reply.Start(69)
            reply.Message("03", Fixed.Left(req.Criteria, 67) & status, 69, 1)
        End Sub
#End Region

#Region "Stored requisitions: records and rows"
        ' A requisition is kept in these tables (columns = the record's field names, dates YYYYMMDD,
        ' texts without trailing blanks), each row with the requisition's key:
        '   po_req_header  PO_REQ_HEADER (RefDist, PrRefYear, PrNo) + QueueCode, CompleteStatus
        '   po_req_addtl   PO_REQ_ADDTL + RefDist (GlplRefYear, GlplNo)
        '   po_req_msg     PO_REQ_MSG (RefDist, RefYear, PrNo)
        '   po_req_misc    RefDist, RefYear, PrNo, MiscProg, MiscRoom, Rfu (the 128-character MISC segment)
        '   d_req_enc      D_REQ_ENC (RqeDist, RqeYear, RqeNo)
        '   po_req_poh     PO_HEADER + RefDist, RefYear, PrNo   (before a PO number is assigned;
        '   po_req_pod     PO_DETAIL + RefDist, RefYear, PrNo    after it: po_header / po_detail by PO)
        '   po_req_item    PO_REQ_ITEM + RefDist, PrNo (RefYear)
        '   po_req_desc    PO_REQ_DESC + RefDist, PrNo (RefYear)
        '   po_req_acct    PO_REQ_ACCT (RefDist, RefYear, PrNo): LineNo 0000 the requisition's split
        '                  lines (XDXP), others the items' account lines (XDX)

        ''' <summary>A requisition's key, zero-filled: District(2) Year(2) PrNo(6).</summary>
        Public Class ReqKey
            Public ReadOnly District As String
            Public ReadOnly Year As String
            Public ReadOnly PrNo As String

            Public Sub New(ByVal district As String, ByVal year As String, ByVal prNo As String)
                Me.District = Fixed.Zero(district, 2)
                Me.Year = MainHandlers.Year2(year)
                Me.PrNo = Fixed.Zero(prNo, 6)
            End Sub

            Public Function Matches(ByVal row As StoreRow, ByVal distCol As String, ByVal yearCol As String, ByVal prCol As String) As Boolean
                Return Same(row(distCol), District) AndAlso Same(row(yearCol), Year) AndAlso Same(row(prCol), PrNo)
            End Function

            Public Overrides Function ToString() As String
                Return District & Year & PrNo
            End Function
        End Class

        ''' <summary>The stored header row of a requisition, or Nothing.</summary>
        Public Shared Function HeaderRow(ByVal key As ReqKey) As StoreRow
            Return DataStore.Find("po_req_header", Function(x) key.Matches(x, "RefDist", "PrRefYear", "PrNo"))
        End Function

        ''' <summary>A number text is blank or zero.</summary>
        Public Shared Function IsZero(ByVal s As String) As Boolean
            Dim n As Long
            If Not Long.TryParse(If(s, "").Trim, n) Then Return If(s, "").Trim = ""
            Return n = 0
        End Function

        ''' <summary>Writes the record's fields into the row (texts trimmed at the end, dates YYYYMMDD or blank).</summary>
        Public Shared Sub RecordToRow(ByVal record As Object, ByVal row As StoreRow)
            For Each p As Reflection.PropertyInfo In record.GetType.GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
                If p.GetIndexParameters.Length > 0 OrElse p.PropertyType.IsArray OrElse Not p.CanRead Then Continue For
                Dim v As Object = p.GetValue(record)
                Dim text As String
                If v Is Nothing Then
                    text = ""
                ElseIf TypeOf v Is Date Then
                    Dim d As Date = CDate(v)
                    text = If(d = Date.MinValue OrElse d = TELTANORSystem.Databases.RecordLayout.ZeroDate OrElse d.Year <= 1900, "", d.ToString("yyyyMMdd", Inv))
                ElseIf TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then
                    text = Convert.ToDecimal(v).ToString("0.####", Inv)
                Else
                    text = Convert.ToString(v, Inv).TrimEnd
                End If
                row(p.Name) = text
            Next
        End Sub

        ''' <summary>A record of type T from the row: the columns the row holds over a New T("Initialize").</summary>
        Public Shared Function RowToRecord(Of T As Structure)(ByVal row As StoreRow) As T
            Dim boxed As ValueType = CType(Activator.CreateInstance(GetType(T), New Object() {"Initialize"}), ValueType)
            For Each p As Reflection.PropertyInfo In GetType(T).GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
                If p.GetIndexParameters.Length > 0 OrElse p.PropertyType.IsArray OrElse Not p.CanWrite Then Continue For
                If Not row.HasColumn(p.Name) Then Continue For
                Dim text As String = row(p.Name).Trim
                Dim value As Object
                If p.PropertyType Is GetType(String) Then
                    value = row(p.Name)
                ElseIf p.PropertyType Is GetType(Date) Then
                    Dim d As Date
                    If Not Date.TryParseExact(text, "yyyyMMdd", Inv, DateTimeStyles.None, d) Then d = TELTANORSystem.Databases.RecordLayout.ZeroDate
                    value = d
                Else
                    Dim n As Decimal = 0D
                    Decimal.TryParse(text, NumberStyles.Any, Inv, n)
                    value = Convert.ChangeType(n, p.PropertyType, Inv)
                End If
                p.SetValue(boxed, value)
            Next
            Return DirectCast(CObj(boxed), T)
        End Function

        ''' <summary>A new row of the table holding the record's fields and the given key columns.</summary>
        Private Shared Function NewRecordRow(ByVal table As String, ByVal record As Object, ByVal ParamArray keyColumns() As String) As StoreRow
            Dim row As StoreRow = DataStore.NewRow(table)
            RecordToRow(record, row)
            For i As Integer = 0 To keyColumns.Length - 2 Step 2
                row(keyColumns(i)) = keyColumns(i + 1)
            Next
            Return row
        End Function

        ''' <summary>One segment of a requisition batch: [tag(4)][length(4)][record].</summary>
        Public Shared Function Segment(ByVal tag As String, ByVal record As String) As String
            Return Fixed.Left(tag, 4) & Fixed.Zero(record.Length, 4) & record
        End Function

        ''' <summary>The segments of a batch (tag trimmed, record text); stops at blanks or a bad length.</summary>
        Public Shared Function ParseSegments(ByVal text As String) As List(Of KeyValuePair(Of String, String))
            Dim list As New List(Of KeyValuePair(Of String, String))
            Dim pos As Integer = 0
            text = If(text, "")
            While pos + 8 <= text.Length
                Dim tag As String = text.Substring(pos, 4).Trim
                Dim length As Integer
                If tag = "" OrElse Not Integer.TryParse(text.Substring(pos + 4, 4), NumberStyles.None, Inv, length) Then Exit While
                Dim data As String = text.Substring(pos + 8, Math.Min(length, text.Length - pos - 8))
                list.Add(New KeyValuePair(Of String, String)(tag, data.PadRight(length)))
                pos += 8 + length
            End While
            Return list
        End Function

        ''' <summary>The stored PO account lines that go with a requisition, by line.</summary>
        Private Shared Function StoredPODetails(ByVal key As ReqKey, ByVal h As StoreRow) As List(Of StoreRow)
            If h IsNot Nothing AndAlso Not IsZero(h("PoNo")) AndAlso POHandlers.POHeaderRow(key.District, key.Year, h("PoNo")) IsNot Nothing Then
                Return DataStore.FindAll("po_detail", Function(x) Same(x("PohxDist"), key.District) AndAlso Same(x("PohxYear"), key.Year) AndAlso Same(x("PohxNo"), h("PoNo"))).
                    OrderBy(Function(x) x("PodxAtLine").Trim).ToList
            End If
            Return DataStore.FindAll("po_req_pod", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo")).OrderBy(Function(x) x("PodxAtLine").Trim).ToList
        End Function

        ''' <summary>The requisition has account lines (encumbrance lines or PO account lines) with an account.</summary>
        Public Shared Function HasAccounts(ByVal key As ReqKey) As Boolean
            If DataStore.Find("d_req_enc", Function(x) key.Matches(x, "RqeDist", "RqeYear", "RqeNo") AndAlso x("RqeAcctclass").Trim <> "") IsNot Nothing Then Return True
            Return StoredPODetails(key, HeaderRow(key)).Any(Function(x) x("PodxAtAcctclass").Trim <> "")
        End Function

        ''' <summary>A stored requisition is a draft (Rfu3 starting with D).</summary>
        Public Shared Function IsDraft(ByVal h As StoreRow) As Boolean
            Return h("Rfu3").StartsWith("D", StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>A stored requisition is cancelled (RemoteReqStatus X).</summary>
        Public Shared Function IsCancelled(ByVal h As StoreRow) As Boolean
            Return h("RemoteReqStatus").Trim.ToUpper = "X"
        End Function

        ''' <summary>
        ''' The 05/03 segment block of a stored requisition: MD, GLPL, GD, MISC, RQE, POH, POD, XDXP,
        ''' XDX, DLX, IDX and ACTM (D = draft, N = may stay without accounts, Y = accounts required).
        ''' </summary>
        Public Shared Function RequisitionSegments(ByVal key As ReqKey, ByVal dataType As String) As String
            Dim h As StoreRow = HeaderRow(key)
            Dim sb As New Text.StringBuilder
            Dim header As PO_REQ_HEADER = RowToRecord(Of PO_REQ_HEADER)(h)
            header.RefDist = key.District
            header.PrRefYear = key.Year
            header.PrNo = key.PrNo
            If header.PoRefDist.Trim = "" Then header.PoRefDist = key.District
            If header.PoRefYear.Trim = "" Then header.PoRefYear = key.Year
            If header.YrNo.Trim = "" Then header.YrNo = key.Year
            If header.PoNo.Trim = "" Then header.PoNo = "000000"
            sb.Append(Segment("MD", header.AsString(dataType)))

            Dim addtlRow As StoreRow = DataStore.Find("po_req_addtl", Function(x) key.Matches(x, "RefDist", "GlplRefYear", "GlplNo"))
            Dim addtl As PO_REQ_ADDTL = If(addtlRow Is Nothing, New PO_REQ_ADDTL("Initialize"), RowToRecord(Of PO_REQ_ADDTL)(addtlRow))
            addtl.GlplNo = key.PrNo
            addtl.GlplRefYear = key.Year
            sb.Append(Segment("GLPL", addtl.AsString(dataType)))

            For Each r As StoreRow In DataStore.FindAll("po_req_msg", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo")).
                                          OrderBy(Function(x) x("Tag").Trim).ThenBy(Function(x) x("SeqNo").Trim)
                sb.Append(Segment("GD", RowToRecord(Of PO_REQ_MSG)(r).AsString(dataType)))
            Next

            Dim misc As StoreRow = DataStore.Find("po_req_misc", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
            sb.Append(Segment("MISC", If(misc Is Nothing, Fixed.Left("", 128), Fixed.Left(misc("MiscProg"), 20) & Fixed.Left(misc("MiscRoom"), 20) & Fixed.Left(misc("Rfu"), 88))))

            ' Once its PO carries the accounts (POD lines), the requisition's own encumbrance lines are
            ' not sent: the program takes the accounts from the RQE lines and the POD lines together.
            Dim poSegments As String = If(IsZero(h("PoNo")), "", POHandlers.POSegments(key.District, key.Year, Fixed.Zero(h("PoNo"), 6), dataType))
            Dim poCarriesAccounts As Boolean = ParseSegments(poSegments).Any(Function(x) x.Key = "POD")
            For Each r As StoreRow In DataStore.FindAll("d_req_enc", Function(x) Not poCarriesAccounts AndAlso key.Matches(x, "RqeDist", "RqeYear", "RqeNo")).OrderBy(Function(x) x.Int("RqeSeqNo"))
                Dim e As D_REQ_ENC = RowToRecord(Of D_REQ_ENC)(r)
                e.RqeDist = key.District
                e.RqeYear = key.Year
                e.RqeNo = key.PrNo
                If e.RqeDiNo.Trim = "" Then e.RqeDiNo = key.District
                If e.RqeYrNo.Trim = "" Then e.RqeYrNo = key.Year
                sb.Append(Segment("RQE", e.AsString(dataType)))
            Next

            If poSegments <> "" Then
                sb.Append(poSegments)
            Else
                Dim poh As StoreRow = DataStore.Find("po_req_poh", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
                If poh IsNot Nothing Then
                    Dim details As List(Of StoreRow) = StoredPODetails(key, h)
                    Dim ph As PO_HEADER = RowToRecord(Of PO_HEADER)(poh)
                    ph.PohxDist = key.District
                    ph.PohxYear = key.Year
                    If ph.PohxNo.Trim = "" Then ph.PohxNo = "000000"
                    ph.PohxAtiMax = details.Count
                    sb.Append(Segment("POH", ph.AsString(dataType)))
                    For Each r As StoreRow In details
                        sb.Append(Segment("POD", RowToRecord(Of PO_DETAIL)(r).AsString(dataType)))
                    Next
                End If
            End If

            Dim accts As List(Of StoreRow) = DataStore.FindAll("po_req_acct", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo")).
                                             OrderBy(Function(x) x.Int("LineNo")).ThenBy(Function(x) x.Int("AcctLine")).ToList
            For Each r As StoreRow In accts.Where(Function(x) x.Int("LineNo") = 0)
                sb.Append(Segment("XDXP", RowToRecord(Of PO_REQ_ACCT)(r).AsString(dataType)))
            Next
            For Each r As StoreRow In accts.Where(Function(x) x.Int("LineNo") <> 0)
                sb.Append(Segment("XDX", RowToRecord(Of PO_REQ_ACCT)(r).AsString(dataType)))
            Next

            For Each r As StoreRow In DataStore.FindAll("po_req_item", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo")).OrderBy(Function(x) x.Int("LineNo"))
                Dim i As PO_REQ_ITEM = RowToRecord(Of PO_REQ_ITEM)(r)
                i.RefYear = key.Year
                i.LineNo = Fixed.Zero(r("LineNo"), 4)
                If i.ItemNo.Trim = "" Then i.ItemNo = i.LineNo
                If i.SkNo.Trim = "" Then i.SkNo = "000000"
                sb.Append(Segment("DLX", i.AsString(dataType)))
            Next
            For Each r As StoreRow In DataStore.FindAll("po_req_desc", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo")).
                                          OrderBy(Function(x) x.Int("LineNo")).ThenBy(Function(x) x.Int("Seq"))
                sb.Append(Segment("IDX", RowToRecord(Of PO_REQ_DESC)(r).AsString(dataType)))
            Next

            Dim flag As String = "Y"
            If IsDraft(h) Then
                flag = "D"
            ElseIf Not HasAccounts(key) Then
                Dim w As StoreRow = WaitingStep(key)
                Dim q As StoreRow = If(w Is Nothing, Nothing, DataStore.Find("m_req_queue", Function(x) Same(x("District"), key.District) AndAlso Same(x("RqqeQueue"), w("Queue"))))
                If q IsNot Nothing AndAlso q("ApproveWOAccts").Trim.ToUpper = "Y" Then flag = "N"
            End If
            sb.Append(Segment("ACTM", flag))
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Replaces the stored records of a requisition with those of the segments (a segment kind
        ''' that is missing leaves none of its records). The header keeps its routing, printing,
        ''' cancelling and add columns; the PO header and lines go to po_header/po_detail when the
        ''' requisition has a PO number, else to po_req_poh/po_req_pod.
        ''' </summary>
        Public Shared Sub StoreSegments(ByVal key As ReqKey, ByVal segments As List(Of KeyValuePair(Of String, String)), ByVal dataType As String)
            Dim h As StoreRow = HeaderRow(key)
            Dim isNew As Boolean = h Is Nothing
            If isNew Then h = DataStore.NewRow("po_req_header")
            Dim serverColumns() As String = {"QueueCode", "CompleteStatus", "DateAdded", "AuditId", "RemoteReqStatus", "DatePrinted", "OrigPrintDate", "PrintCount", "Rfu3"}
            Dim keep As New Dictionary(Of String, String)
            For Each c As String In serverColumns
                keep(c) = h(c)
            Next

            Dim md As String = segments.Where(Function(s) s.Key = "MD").Select(Function(s) s.Value).FirstOrDefault
            If md IsNot Nothing Then
                RecordToRow(New PO_REQ_HEADER("Initialize").FromString(md, dataType), h)
                If Not isNew Then
                    For Each c As String In serverColumns
                        h(c) = keep(c)
                    Next
                End If
            End If
            h("RefDist") = key.District
            h("PrRefYear") = key.Year
            h("PrNo") = key.PrNo
            ' Sites and ship-to addresses are kept as four-digit codes (the requisition sets them as numbers).
            For Each c As String In {"Site", "ShipAddress"}
                If IsNumeric(h(c).Trim) Then h(c) = Fixed.Zero(h(c).Trim, 4)
            Next
            ' No PO yet is kept blank, as in the seed (the program sends 000000).
            If IsZero(h("PoNo")) Then h("PoNo") = ""
            h("DateChged") = Today8()
            h("AuditTime") = Fixed.AuditTime(Now)
            If isNew Then DataStore.Add("po_req_header", h) Else DataStore.Save("po_req_header")
            Dim poNo As String = If(IsZero(h("PoNo")), "", Fixed.Zero(h("PoNo"), 6))

            DataStore.Delete("po_req_addtl", Function(x) key.Matches(x, "RefDist", "GlplRefYear", "GlplNo"))
            For Each s In segments.Where(Function(x) x.Key = "GLPL")
                Dim a As PO_REQ_ADDTL = New PO_REQ_ADDTL("Initialize").FromString(s.Value, dataType)
                DataStore.Add("po_req_addtl", NewRecordRow("po_req_addtl", a, "RefDist", key.District, "GlplRefYear", key.Year, "GlplNo", key.PrNo))
            Next

            DataStore.Delete("po_req_msg", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
            For Each s In segments.Where(Function(x) x.Key = "GD")
                Dim m As PO_REQ_MSG = New PO_REQ_MSG("Initialize").FromString(s.Value, dataType)
                If m.MsgId.Trim = "" Then Continue For
                DataStore.Add("po_req_msg", NewRecordRow("po_req_msg", m, "RefDist", key.District, "RefYear", key.Year, "PrNo", key.PrNo))
            Next

            DataStore.Delete("po_req_misc", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
            For Each s In segments.Where(Function(x) x.Key = "MISC")
                Dim r As StoreRow = DataStore.NewRow("po_req_misc")
                r("RefDist") = key.District
                r("RefYear") = key.Year
                r("PrNo") = key.PrNo
                Dim text As String = s.Value.PadRight(128)
                r("MiscProg") = text.Substring(0, 20).TrimEnd
                r("MiscRoom") = text.Substring(20, 20).TrimEnd
                r("Rfu") = text.Substring(40, 88).TrimEnd
                DataStore.Add("po_req_misc", r)
            Next

            ' A requisition whose PO is stored keeps its encumbrance lines when none are sent (05/03
            ' leaves them out once the PO carries the accounts).
            Dim rqeSent As Boolean = segments.Any(Function(x) x.Key = "RQE")
            DataStore.Delete("d_req_enc", Function(x) (rqeSent OrElse poNo = "") AndAlso key.Matches(x, "RqeDist", "RqeYear", "RqeNo"))
            For Each s In segments.Where(Function(x) x.Key = "RQE")
                Dim e As D_REQ_ENC = New D_REQ_ENC("Initialize").FromString(s.Value, dataType)
                If e.RqeAcctclass.Trim = "" AndAlso e.RqeAmount = 0 Then Continue For
                DataStore.Add("d_req_enc", NewRecordRow("d_req_enc", e, "RqeDist", key.District, "RqeYear", key.Year, "RqeNo", key.PrNo))
            Next

            Dim pohText As String = segments.Where(Function(s) s.Key = "POH").Select(Function(s) s.Value).FirstOrDefault
            DataStore.Delete("po_req_poh", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
            DataStore.Delete("po_req_pod", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
            If poNo <> "" AndAlso pohText IsNot Nothing Then
                DataStore.Delete("po_detail", Function(x) Same(x("PohxDist"), key.District) AndAlso Same(x("PohxYear"), key.Year) AndAlso Same(x("PohxNo"), poNo))
            End If
            If pohText IsNot Nothing Then
                Dim ph As PO_HEADER = New PO_HEADER("Initialize").FromString(pohText, dataType)
                ph.PohxDist = key.District
                ph.PohxYear = key.Year
                ph.PohxReqNo = key.PrNo
                If poNo <> "" Then
                    ph.PohxNo = poNo
                    Dim po As StoreRow = POHandlers.POHeaderRow(key.District, key.Year, poNo)
                    If po Is Nothing Then
                        ' A new PO takes the requisition's description, as an assigned one does (POHandlers.WritePO).
                        If ph.PohxDesc.Trim = "" Then ph.PohxDesc = h("BoardDesc").Trim
                        DataStore.Add("po_header", NewRecordRow("po_header", ph))
                    Else
                        RecordToRow(ph, po)
                        DataStore.Save("po_header")
                    End If
                Else
                    ph.PohxNo = "000000"
                    DataStore.Add("po_req_poh", NewRecordRow("po_req_poh", ph, "RefDist", key.District, "RefYear", key.Year, "PrNo", key.PrNo))
                End If
                For Each s In segments.Where(Function(x) x.Key = "POD")
                    Dim d As PO_DETAIL = New PO_DETAIL("Initialize").FromString(s.Value, dataType)
                    If d.PodxAtAcctclass.Trim = "" AndAlso d.PodxAtAmt = 0 Then Continue For
                    If poNo <> "" Then
                        DataStore.Add("po_detail", NewRecordRow("po_detail", d, "PohxDist", key.District, "PohxYear", key.Year, "PohxNo", poNo))
                    Else
                        DataStore.Add("po_req_pod", NewRecordRow("po_req_pod", d, "RefDist", key.District, "RefYear", key.Year, "PrNo", key.PrNo))
                    End If
                Next
            End If

            DataStore.Delete("po_req_acct", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
            For Each s In segments.Where(Function(x) x.Key = "XDXP" OrElse x.Key = "XDX")
                Dim a As PO_REQ_ACCT = New PO_REQ_ACCT("Initialize").FromString(s.Value, dataType)
                DataStore.Add("po_req_acct", NewRecordRow("po_req_acct", a, "RefDist", key.District, "RefYear", key.Year, "PrNo", key.PrNo))
            Next

            DataStore.Delete("po_req_item", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
            For Each s In segments.Where(Function(x) x.Key = "DLX")
                Dim i As PO_REQ_ITEM = New PO_REQ_ITEM("Initialize").FromString(s.Value, dataType)
                DataStore.Add("po_req_item", NewRecordRow("po_req_item", i, "RefDist", key.District, "RefYear", key.Year, "PrNo", key.PrNo))
            Next

            DataStore.Delete("po_req_desc", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
            For Each s In segments.Where(Function(x) x.Key = "IDX")
                Dim d As PO_REQ_DESC = New PO_REQ_DESC("Initialize").FromString(s.Value, dataType)
                DataStore.Add("po_req_desc", NewRecordRow("po_req_desc", d, "RefDist", key.District, "RefYear", key.Year, "PrNo", key.PrNo))
            Next
        End Sub

        ''' <summary>Sets the header's CompleteStatus as the search panels show it: D draft, A routed without accounts, else blank.</summary>
        Private Shared Sub SetCompleteStatus(ByVal key As ReqKey)
            Dim withAccounts As Boolean = HasAccounts(key)
            DataStore.Update("po_req_header", Function(x) key.Matches(x, "RefDist", "PrRefYear", "PrNo"),
                             Sub(x) x("CompleteStatus") = If(IsDraft(x), "D", If(withAccounts, "", "A")))
        End Sub
#End Region

#Region "Routes"
        ''' <summary>The route rows of a requisition.</summary>
        Public Shared Function RouteOf(ByVal key As ReqKey) As List(Of StoreRow)
            Return DataStore.FindAll("route", Function(x) key.Matches(x, "District", "Year", "PrNo"))
        End Function

        ''' <summary>The step the requisition waits at (status W), or Nothing.</summary>
        Public Shared Function WaitingStep(ByVal key As ReqKey) As StoreRow
            Return RouteOf(key).FirstOrDefault(Function(x) x("Status").Trim.ToUpper = "W")
        End Function

        ''' <summary>Sets po_req_header.QueueCode to the queue of the waiting step (blank when none).</summary>
        Public Shared Sub SyncQueueCode(ByVal key As ReqKey)
            Dim w As StoreRow = WaitingStep(key)
            DataStore.Update("po_req_header", Function(x) key.Matches(x, "RefDist", "PrRefYear", "PrNo"),
                             Sub(x) x("QueueCode") = If(w Is Nothing, "", w("Queue").Trim))
        End Sub

        ''' <summary>
        ''' Puts a requisition on the route of its routing group (req_route_group): one row a step of
        ''' series 01 (Rule = the group), the first waiting from today, the others pending. Rows of an earlier route are
        ''' dropped. Nothing happens when the group has no steps.
        ''' </summary>
        Public Shared Sub StartRoute(ByVal key As ReqKey, ByVal group As String)
            Dim steps As List(Of StoreRow) = DataStore.FindAll("req_route_group", Function(x) Same(x("District"), key.District) AndAlso
                                                                   String.Equals(x("Group").Trim, If(group, "").Trim, StringComparison.OrdinalIgnoreCase)).
                                             OrderBy(Function(x) x.Int("Seq")).ToList
            If steps.Count = 0 Then Return
            DataStore.Delete("route", Function(x) key.Matches(x, "District", "Year", "PrNo"))
            Dim n As Integer = 0
            For Each s As StoreRow In steps
                n += 1
                Dim r As StoreRow = DataStore.NewRow("route")
                r("District") = key.District
                r("Year") = key.Year
                r("PrNo") = key.PrNo
                r("Series") = "01"
                r("Seq") = Fixed.Zero(n, 2)
                r("Suffix") = "00"
                r("Queue") = s("Queue").Trim
                r("Status") = If(n = 1, "W", "P")
                r("WaitDate") = If(n = 1, Today8(), "")
                r("Referred") = "N"
                r("ReferredBack") = "N"
                r("Rule") = s("Group").Trim
                DataStore.Rows("route").Add(r)
            Next
            DataStore.Save("route")
            SyncQueueCode(key)
        End Sub

        ''' <summary>Whether the user may act on the requisition: a superuser, its originator, or the owner of the queue it waits in.</summary>
        Public Shared Function UserMayAct(ByVal key As ReqKey, ByVal h As StoreRow, ByVal userName As String) As Boolean
            If MainHandlers.IsSuperuser(key.District, userName) Then Return True
            If Same(h("AuditId"), userName) Then Return True
            Dim w As StoreRow = WaitingStep(key)
            If w Is Nothing Then Return False
            Return DataStore.Find("m_req_queue", Function(x) Same(x("District"), key.District) AndAlso Same(x("RqqeQueue"), w("Queue")) AndAlso Same(x("Owner"), userName)) IsNot Nothing
        End Function
#End Region

#Region "Assign PO (05/16)"
        ''' <summary>A PO of the district and year is on file (po_header).</summary>
        Public Shared Function POExists(ByVal district As String, ByVal year As String, ByVal poNo As String) As Boolean
            Return POHandlers.POHeaderRow(district, year, poNo) IsNot Nothing
        End Function

        ''' <summary>A remote requisition (Status R) is released to purchasing with its PO: RemoteReqStatus R.</summary>
        Private Shared Sub ReleaseWithPO(ByVal key As ReqKey)
            DataStore.Update("po_req_header", Function(x) key.Matches(x, "RefDist", "PrRefYear", "PrNo") AndAlso x("Status").Trim.ToUpper = "R" AndAlso Not IsCancelled(x),
                             Sub(x) x("RemoteReqStatus") = "R")
        End Sub

        ''' <summary>
        ''' Why an action may not be done on the requisition (missing, cancelled, not the user's), or
        ''' "" when it may; h gets the header row.
        ''' </summary>
        Private Shared Function CommonRefusal(ByVal req As ServerRequest, ByVal key As ReqKey, ByRef h As StoreRow) As String
            h = HeaderRow(key)
            If h Is Nothing Then Return "Requisition " & key.PrNo & " is not on file for year " & key.Year & "."
            If IsCancelled(h) Then Return "Requisition " & key.PrNo & " has been cancelled."
            If Not UserMayAct(key, h, req.UserName) Then Return "Requisition " & key.PrNo & " is not in one of your queues."
            Return ""
        End Function

        ''' <summary>The requisition of a key criteria: district 1-2, year 3-4, requisition 5-10.</summary>
        Private Shared Function KeyOf(ByVal req As ServerRequest) As ReqKey
            Return New ReqKey(req.Crit(1, 2), req.Crit(3, 2), req.Crit(5, 6))
        End Function

        ''' <summary>
        ''' 05/16: assigns a PO number to a requisition. Criteria: the 35-character key (district,
        ''' year, requisition, site), "Y" at 15 to verify only, "Y" at 16 for a number chosen by hand
        ''' at 17-22 (else the district's counter PO gives it). Verify refuses a requisition that is
        ''' missing, cancelled, a draft, not the user's, already has a PO, or waits in a queue that
        ''' does not assign POs. The assignment is POHandlers.AssignPO (the PO made from the
        ''' requisition, its waiting step approved, as the queue's assign PO does); a remote
        ''' requisition is then released with it (RemoteReqStatus R). Reply: 01, 02 (the criteria
        ''' to 49, the PO number at 50-55), 03; or 04 with the reason.
        ''' </summary>
        <ServerCommand("*", "05", "16")>
        Public Shared Sub AssignPO(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Dim h As StoreRow = Nothing
            Dim refusal As String = CommonRefusal(req, key, h)
            If refusal = "" AndAlso IsDraft(h) Then refusal = "Requisition " & key.PrNo & " is a draft."
            If refusal = "" AndAlso Not IsZero(h("PoNo")) Then refusal = "Requisition " & key.PrNo & " already has PO number " & h("PoNo").Trim & "."
            If refusal = "" Then
                Dim w As StoreRow = WaitingStep(key)
                If w IsNot Nothing AndAlso DataStore.Find("m_req_queue", Function(x) Same(x("District"), key.District) AndAlso Same(x("RqqeQueue"), w("Queue")) AndAlso
                                                                               x("AssignPO").Trim.ToUpper = "Y") Is Nothing Then
                    refusal = "Requisition " & key.PrNo & " waits in queue " & w("Queue").Trim & ", which does not assign PO numbers."
                End If
            End If
            If refusal <> "" Then
                reply.SendError(refusal)
                Return
            End If
            If req.Crit(15, 1) = "Y" Then
                reply.Start(0)
                reply.Done(0)
                Return
            End If

            Dim errorText As String = ""
            Dim poNo As String = POHandlers.AssignPO(key.District, key.Year, key.PrNo, If(req.Crit(16, 1) = "Y", req.Crit(17, 6), ""), req.UserName, errorText,
                                                     New List(Of String) From {"PO assigned"})
            If poNo = "" Then
                reply.SendError(errorText)
                Return
            End If
            ReleaseWithPO(key)
            reply.Start(55)
            reply.Data({Fixed.Left(req.Criteria, 49) & poNo}, 55)
            reply.Done(55)
        End Sub
#End Region

#Region "Read, change and add a requisition (05/03, 05/04, 05/05, 05/06, 05/18)"
        ''' <summary>The requisition options (diyrpoxd) flag of a district and year; "Y" when not stored.</summary>
        Private Shared Function YearOption(ByVal district As String, ByVal year As String, ByVal column As String) As String
            Dim o As StoreRow = DataStore.Find("diyrpoxd", Function(x) Same(x("District"), district) AndAlso Same(x("Year"), year))
            If o Is Nothing Then Return "Y"
            Return If(o(column).Trim.ToUpper = "N", "N", "Y")
        End Function

        ''' <summary>
        ''' 05/03: one requisition. Criteria: district 1-2, year 3-4, requisition 5-14 (zero-filled;
        ''' zero to look it up by the PO number at 15-24: the PO's requisition, or the PO's segments
        ''' alone when it has none; 04 "Purchase Order ... not found"). Reply: 01, one 02 message holding the
        ''' segment block (RequisitionSegments; its strRec_Size is the block's length), 03; or 04
        ''' "not on file" (the number is free).
        ''' </summary>
        <ServerCommand("*", "05", "03")>
        Public Shared Sub GetRequisition(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim year As String = req.Crit(3, 2)
            Dim prNo As String = req.Crit(5, 10)
            Dim poNo As String = req.Crit(15, 10)
            Dim h As StoreRow = Nothing
            If Not IsZero(prNo) Then
                h = HeaderRow(New ReqKey(district, year, prNo))
            ElseIf Not IsZero(poNo) Then
                ' By the PO: its requisition (po_header.PohxReqNo), or the PO alone when it has none.
                Dim po As StoreRow = POHandlers.POHeaderRow(district, year, Fixed.Zero(poNo, 6))
                If po Is Nothing Then
                    reply.SendError("Purchase Order " & Fixed.Zero(poNo, 6) & " not found")
                    Return
                End If
                If Not IsZero(po("PohxReqNo")) Then h = HeaderRow(New ReqKey(district, year, po("PohxReqNo")))
                If h Is Nothing Then
                    Dim poBlock As String = POHandlers.POSegments(district, year, Fixed.Zero(poNo, 6), req.DataType)
                    reply.Start(poBlock.Length)
                    reply.Message("02", poBlock, poBlock.Length, 1)
                    reply.Done(poBlock.Length)
                    Return
                End If
            End If
            If h Is Nothing Then
                reply.SendError("Requisition " & Fixed.Zero(prNo, 6) & " is not on file for district " & district & " year " & year & ".")
                Return
            End If
            Dim block As String = RequisitionSegments(New ReqKey(district, year, h("PrNo")), req.DataType)
            reply.Start(block.Length)
            reply.Message("02", block, block.Length, 1)
            reply.Done(block.Length)
        End Sub

        ''' <summary>The records of a save between its check (01), its batches (02) and its commit (03).</summary>
        Private Class PendingSave
            Public ReadOnly Segments As New List(Of KeyValuePair(Of String, String))
            Public Draft As Boolean
            Public DataType As String
        End Class

        Private Shared _PendingUpdate As PendingSave
        Private Shared _PendingAdd As PendingSave

        ''' <summary>Adds a batch of segments to the pending save (a batch that opens with a header starts it over).</summary>
        Private Shared Sub TakeBatch(ByRef pending As PendingSave, ByVal req As ServerRequest)
            Dim segments As List(Of KeyValuePair(Of String, String)) = ParseSegments(req.Criteria)
            If pending Is Nothing Then pending = New PendingSave
            If segments.Count > 0 AndAlso segments(0).Key = "MD" AndAlso pending.Segments.Any(Function(s) s.Key = "MD") Then
                Dim draft As Boolean = pending.Draft
                pending = New PendingSave With {.Draft = draft}
            End If
            pending.DataType = req.DataType
            pending.Segments.AddRange(segments)
        End Sub

        ''' <summary>
        ''' 05/04/01 (check), 05/04/02 (a batch of segments) and 05/04/03 (commit) change a stored
        ''' requisition. 01 criteria: district 1-2, year 3-4, requisition 5-10, PO 11-16, site 17-20,
        ''' "Y" at 21 to save as a draft. 01 refuses (04) a requisition that is missing, cancelled,
        ''' not the user's, on a printed PO, or of a year closed to changes; else it answers 01, a 02
        ''' whose first character is Y when the routing may still change (no step approved yet, or a
        ''' draft), and 03. 02 takes the batch ([tag][len4][record]..., trailing blanks) and answers
        ''' 01, 03. 03 (criteria district, year, requisition) stores the records (StoreSegments); a
        ''' draft saved as final is put on its routing group's route. Answers 01, 03.
        ''' </summary>
        <ServerCommand("*", "05", "04")>
        Public Shared Sub UpdateRequisition(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Select Case req.Status
                Case "01"
                    Dim h As StoreRow = Nothing
                    Dim refusal As String = CommonRefusal(req, key, h)
                    If refusal = "" AndAlso YearOption(key.District, key.Year, "UpdateEnabled") = "N" Then refusal = "Requisitions of year " & key.Year & " may not be changed."
                    If refusal = "" AndAlso h("DatePrinted").Trim <> "" Then refusal = "Requisition " & key.PrNo & " is on printed PO " & h("PoNo").Trim & "; change it with a change order."
                    If refusal <> "" Then
                        reply.SendError(refusal)
                        Return
                    End If
                    _PendingUpdate = New PendingSave With {.Draft = req.Crit(21, 1) = "Y"}
                    Dim routeMayChange As Boolean = IsDraft(h) OrElse Not RouteOf(key).Any(Function(x) x("Status").Trim.ToUpper = "A")
                    reply.Start(1)
                    reply.Data({If(routeMayChange, "Y", "N")}, 1)
                    reply.Done(1)
                Case "02"
                    TakeBatch(_PendingUpdate, req)
                    reply.Start(0)
                    reply.Done(0)
                Case "03"
                    Dim pending As PendingSave = _PendingUpdate
                    _PendingUpdate = Nothing
                    Dim h As StoreRow = HeaderRow(key)
                    If pending Is Nothing OrElse h Is Nothing Then
                        reply.SendError("Requisition " & key.PrNo & ": nothing to update.")
                        Return
                    End If
                    Dim wasDraft As Boolean = IsDraft(h)
                    StoreSegments(key, pending.Segments, pending.DataType)
                    If pending.Draft Then
                        h("Rfu3") = "D" & h("Rfu3").TrimStart("D"c, "d"c)
                        DataStore.Save("po_req_header")
                    ElseIf wasDraft Then
                        ' Saved as final: the draft is submitted.
                        h("Rfu3") = h("Rfu3").Substring(1)
                        DataStore.Save("po_req_header")
                        Dim a As StoreRow = DataStore.Find("po_req_addtl", Function(x) key.Matches(x, "RefDist", "GlplRefYear", "GlplNo"))
                        If a IsNot Nothing Then StartRoute(key, a("GlplGroup"))
                    End If
                    SetCompleteStatus(key)
                    SyncQueueCode(key)
                    reply.Start(0)
                    reply.Done(0)
                Case Else
                    reply.SendError("Unknown step " & req.Status & " of 05/04.")
            End Select
        End Sub

        ''' <summary>
        ''' 05/05: the budget balances of accounts. Criteria: district 1-2, year 3-4, count 5-8, then
        ''' the accounts, 46 characters each. Reply: one 62-character record an account, in the
        ''' order asked: the account (46), "Y" when it has a budget (47), the balance Budget -
        ''' Encumbered - Expended as a signed zoned number with 2 decimals (48-62).
        ''' </summary>
        <ServerCommand("*", "05", "05")>
        Public Shared Sub BudgetBalances(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim year As String = req.Crit(3, 2)
            Dim count As Integer
            Integer.TryParse(req.Crit(5, 4), count)
            Dim records As New List(Of String)
            For i As Integer = 0 To count - 1
                Dim account As String = If(9 + i * 46 <= req.Criteria.Length, Mid(req.Criteria, 9 + i * 46, 46), "")
                Dim row As StoreRow = AccountRow(district, year, account)
                Dim found As Boolean = row IsNot Nothing AndAlso row("Budget").Trim <> ""
                records.Add(Fixed.Left(account, 46) & If(found, "Y", "N") & Fixed.Signed(If(found, AccountBalance(row), 0D), 15, 2))
            Next
            reply.SendRecords(records, 62)
        End Sub

        ''' <summary>
        ''' 05/06/01 (check), 05/06/02 (a batch of segments) and 05/06/03 (commit) add a requisition.
        ''' 01 criteria as 05/04/01 (numbers zero, "Y" at 21 for a draft): refused (04) when the
        ''' fiscal year is closed to adds, else 01, 03. 02 takes a batch. 03 stores it under the
        ''' header's number, or when that is zero the next of the district's counter REQ; a PO header
        ''' segment with a zero PO number gets the next of the counter PO. A draft is marked (Rfu3 D)
        ''' and not routed; any other requisition is put on its routing group's route. Reply: 01, a
        ''' 02 "Requisition ADD" with the requisition number at 31-36 and the PO number at 37-42,
        ''' 03; or 04 when the chosen number is taken.
        ''' </summary>
        <ServerCommand("*", "05", "06")>
        Public Shared Sub AddRequisition(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Select Case req.Status
                Case "01"
                    Dim district As String = req.Crit(1, 2)
                    Dim year As String = req.Crit(3, 2)
                    If YearOption(district, year, "ReqActive") = "N" OrElse YearOption(district, year, "AddEnabled") = "N" Then
                        reply.SendError("Requisitions may not be added in fiscal year " & MainHandlers.Year2(year) & ".")
                        Return
                    End If
                    _PendingAdd = New PendingSave With {.Draft = req.Crit(21, 1) = "Y"}
                    reply.Start(0)
                    reply.Done(0)
                Case "02"
                    TakeBatch(_PendingAdd, req)
                    reply.Start(0)
                    reply.Done(0)
                Case "03"
                    Dim pending As PendingSave = _PendingAdd
                    _PendingAdd = Nothing
                    Dim md As String = If(pending Is Nothing, Nothing, pending.Segments.Where(Function(s) s.Key = "MD").Select(Function(s) s.Value).FirstOrDefault)
                    If md Is Nothing Then
                        reply.SendError("No requisition to add.")
                        Return
                    End If
                    Dim header As PO_REQ_HEADER = New PO_REQ_HEADER("Initialize").FromString(md, pending.DataType)
                    Dim district As String = If(req.Crit(1, 2) <> "", req.Crit(1, 2), header.RefDist)
                    Dim year As String = If(req.Crit(3, 2) <> "", req.Crit(3, 2), header.PrRefYear)
                    Dim prNo As String = header.PrNo.Trim
                    If IsZero(prNo) Then
                        Do
                            prNo = Fixed.Zero(DataStore.NextNumber(Fixed.Zero(district, 2), "REQ"), 6)
                        Loop While HeaderRow(New ReqKey(district, year, prNo)) IsNot Nothing
                    ElseIf HeaderRow(New ReqKey(district, year, prNo)) IsNot Nothing Then
                        reply.SendError("Requisition number " & Fixed.Zero(prNo, 6) & " already exists.")
                        Return
                    End If
                    Dim key As New ReqKey(district, year, prNo)
                    Dim poNo As String = ""
                    If pending.Segments.Any(Function(s) s.Key = "POH") Then
                        If IsZero(header.PoNo) Then
                            If Not POHandlers.AutoNumbersPOs(key.District, key.Year) Then
                                reply.SendError("Error: Could not automatically assign PO number; enter the PO number.")
                                Return
                            End If
                            poNo = POHandlers.NextPONumber(key.District, key.Year)
                        ElseIf POExists(key.District, key.Year, header.PoNo) Then
                            reply.SendError("PO number " & Fixed.Zero(header.PoNo, 6) & " already exists.")
                            Return
                        Else
                            poNo = Fixed.Zero(header.PoNo, 6)
                        End If
                    End If
                    header.RefDist = key.District
                    header.PrRefYear = key.Year
                    header.PrNo = key.PrNo
                    header.PoNo = If(poNo = "", "000000", poNo)
                    header.DateAdded = Date.Today
                    header.AuditId = req.UserName
                    header.Rfu3 = If(pending.Draft, "D", "") & header.Rfu3.TrimStart("D"c, "d"c)
                    pending.Segments(pending.Segments.FindIndex(Function(s) s.Key = "MD")) = New KeyValuePair(Of String, String)("MD", header.AsString(pending.DataType))
                    StoreSegments(key, pending.Segments, pending.DataType)
                    If Not pending.Draft Then
                        Dim a As StoreRow = DataStore.Find("po_req_addtl", Function(x) key.Matches(x, "RefDist", "GlplRefYear", "GlplNo"))
                        If a IsNot Nothing Then StartRoute(key, a("GlplGroup"))
                    End If
                    SetCompleteStatus(key)
                    SyncQueueCode(key)
                    reply.Start(42)
                    reply.Data({Fixed.Left("Requisition ADD", 30) & key.PrNo & Fixed.Left(poNo, 6)}, 42)
                    reply.Done(42)
                Case Else
                    reply.SendError("Unknown step " & req.Status & " of 05/06.")
            End Select
        End Sub

        ''' <summary>
        ''' 05/18: whether the district numbers its requisitions itself. Criteria: district 1-2, year
        ''' 3-4. Reply: one record, district and year, blanks, then "AUTO" at 9-12 when the district's
        ''' program option PXRQNO holds AUTO (adds then take the counter REQ), else blanks.
        ''' </summary>
        <ServerCommand("*", "05", "18")>
        Public Shared Sub RequisitionAutoNumber(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 2)
            Dim o As StoreRow = ProgramOption(district, "PXRQNO")
            Dim auto As Boolean = o IsNot Nothing AndAlso o("Data").Trim.ToUpper.StartsWith("AUTO")
            reply.SendRecords({Fixed.Zero(district, 2) & Fixed.Zero(req.Crit(3, 2), 2) & "    " & If(auto, "AUTO", "    ")}, 12)
        End Sub
#End Region

#Region "Options actions (05/07-05/15, 05/17, 05/21)"
        ''' <summary>The stored board (BO), budget (BU) or purchasing (PU) action of a requisition, or Nothing.</summary>
        Private Shared Function ActionRow(ByVal key As ReqKey, ByVal kind As String) As StoreRow
            Return DataStore.Find("po_req_action", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo") AndAlso x("Kind").Trim.ToUpper = kind)
        End Function

        ''' <summary>The header column that carries the flag of an action kind.</summary>
        Private Shared Function ActionFlagColumn(ByVal kind As String) As String
            Select Case kind
                Case "BO" : Return "HoldBoardFlag"
                Case "BU" : Return "HoldBudFlag"
                Case Else : Return "FinApprovedFlag"
            End Select
        End Function

        ''' <summary>Stores an action (flag, MM/dd/yyyy date, text, user) and its flag in the header.</summary>
        Private Shared Sub StoreAction(ByVal key As ReqKey, ByVal kind As String, ByVal flag As String, ByVal dateText As String, ByVal text As String, ByVal user As String)
            Dim r As StoreRow = ActionRow(key, kind)
            Dim isNew As Boolean = r Is Nothing
            If isNew Then
                r = DataStore.NewRow("po_req_action")
                r("RefDist") = key.District
                r("RefYear") = key.Year
                r("PrNo") = key.PrNo
                r("Kind") = kind
            End If
            Dim d As Date
            r("Flag") = flag.Trim
            r("ActionDate") = If(Date.TryParseExact(dateText.Trim, "MM/dd/yyyy", Inv, DateTimeStyles.None, d), d.ToString("yyyyMMdd", Inv), "")
            r("Text") = text.Trim
            r("UserName") = user.Trim
            If isNew Then DataStore.Add("po_req_action", r) Else DataStore.Save("po_req_action")
            DataStore.Update("po_req_header", Function(x) key.Matches(x, "RefDist", "PrRefYear", "PrNo"), Sub(x) x(ActionFlagColumn(kind)) = flag.Trim)
        End Sub

        ''' <summary>An action as the verify replies carry it: flag (1), date MM/dd/yyyy (10), then the text and user at the caller's widths.</summary>
        Private Shared Function ActionText(ByVal r As StoreRow, ByVal textWidth As Integer) As String
            If r Is Nothing Then Return Fixed.Left("", 11 + textWidth + 8)
            Return Fixed.Left(r("Flag"), 1) & Fixed.Left(MainHandlers.ShowDate(r("ActionDate")), 10) & Fixed.Left(r("Text"), textWidth) & Fixed.Left(r("UserName"), 8)
        End Function

        ''' <summary>Sets every waiting or pending step of the route to status X (off the route) with the comment.</summary>
        Private Shared Sub EndRoute(ByVal key As ReqKey, ByVal userName As String, ByVal comment As String)
            For Each r As StoreRow In RouteOf(key).Where(Function(x) "WP".Contains(x("Status").Trim.ToUpper) AndAlso x("Status").Trim <> "")
                Dim wasWaiting As Boolean = r("Status").Trim.ToUpper = "W"
                r("Status") = "X"
                If wasWaiting Then
                    r("ActionUser") = userName
                    r("ActionDate") = Today8()
                    r("Comment") = comment
                End If
            Next
            DataStore.Save("route")
            SyncQueueCode(key)
        End Sub

        ''' <summary>The queue of the route step waits at a queue that assigns PO numbers (purchasing).</summary>
        Private Shared Function WaitsAtPurchasing(ByVal key As ReqKey) As Boolean
            Dim w As StoreRow = WaitingStep(key)
            Return w IsNot Nothing AndAlso DataStore.Find("m_req_queue", Function(x) Same(x("District"), key.District) AndAlso Same(x("RqqeQueue"), w("Queue")) AndAlso
                                                                             x("AssignPO").Trim.ToUpper = "Y") IsNot Nothing
        End Function

        ''' <summary>Answers a verify (01, 03) or, after the action, the done reply (01, 03); refusal as 04.</summary>
        Private Shared Function Refused(ByVal reply As ServerReply, ByVal refusal As String) As Boolean
            If refusal = "" Then Return False
            reply.SendError(refusal)
            Return True
        End Function

        Private Shared Sub Allowed(ByVal reply As ServerReply)
            reply.Start(0)
            reply.Done(0)
        End Sub

        ''' <summary>
        ''' 05/07: cancel a requisition. Criteria: the 35-character key ("Y" at 15 verifies only).
        ''' Refused when it is missing, already cancelled, not the user's or has a PO (cancel the PO
        ''' with a change order). Cancelling sets RemoteReqStatus X and every waiting or pending route
        ''' step X, so it leaves the queues.
        ''' </summary>
        <ServerCommand("*", "05", "07")>
        Public Shared Sub CancelRequisition(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Dim h As StoreRow = Nothing
            Dim refusal As String = CommonRefusal(req, key, h)
            If refusal = "" AndAlso Not IsZero(h("PoNo")) Then refusal = "Requisition " & key.PrNo & " has PO " & h("PoNo").Trim & "; cancel the PO with a change order."
            If Refused(reply, refusal) Then Return
            If req.Crit(15, 1) <> "Y" Then
                h("RemoteReqStatus") = "X"
                DataStore.Save("po_req_header")
                EndRoute(key, req.UserName, "Cancelled by " & req.UserName)
            End If
            Allowed(reply)
        End Sub

        ''' <summary>
        ''' 05/08: sign a requisition off to purchasing: the steps before the first purchasing
        ''' (PO-assigning) queue of its route are approved and it waits there. Refused for a draft,
        ''' a requisition with a PO, one not on a route, already at purchasing, or whose route has
        ''' no purchasing step.
        ''' </summary>
        <ServerCommand("*", "05", "08")>
        Public Shared Sub SignOffToPurchasing(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Dim h As StoreRow = Nothing
            Dim refusal As String = CommonRefusal(req, key, h)
            If refusal = "" AndAlso IsDraft(h) Then refusal = "Requisition " & key.PrNo & " is a draft."
            If refusal = "" AndAlso Not IsZero(h("PoNo")) Then refusal = "Requisition " & key.PrNo & " already has PO " & h("PoNo").Trim & "."
            If refusal = "" AndAlso WaitingStep(key) Is Nothing Then refusal = "Requisition " & key.PrNo & " is not waiting in a queue."
            If refusal = "" AndAlso WaitsAtPurchasing(key) Then refusal = "Requisition " & key.PrNo & " is already in purchasing."
            Dim purchasing As List(Of String) = DataStore.FindAll("m_req_queue", Function(x) Same(x("District"), key.District) AndAlso x("AssignPO").Trim.ToUpper = "Y").
                                                Select(Function(x) x("RqqeQueue").Trim.ToUpper).ToList
            If refusal = "" AndAlso Not RouteOf(key).Any(Function(x) x("Status").Trim.ToUpper = "P" AndAlso purchasing.Contains(x("Queue").Trim.ToUpper)) Then
                refusal = "The route of requisition " & key.PrNo & " has no purchasing step."
            End If
            If Refused(reply, refusal) Then Return
            If req.Crit(15, 1) <> "Y" Then
                Dim nextQueue As String = ""
                Do While Not WaitsAtPurchasing(key) AndAlso WaitingStep(key) IsNot Nothing
                    If RouteHandlers.ApproveWaitingStep(key.District, key.Year, key.PrNo, New List(Of String) From {"Signed off to purchasing"}, req.UserName, nextQueue) <> "" Then Exit Do
                Loop
            End If
            Allowed(reply)
        End Sub

        ''' <summary>
        ''' 05/09: transfer a requisition back from purchasing to its remote entry: its route starts
        ''' over (every step pending, the first waiting). Refused unless it waits at a purchasing
        ''' queue without a PO.
        ''' </summary>
        <ServerCommand("*", "05", "09")>
        Public Shared Sub TransferBackToRemote(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Dim h As StoreRow = Nothing
            Dim refusal As String = CommonRefusal(req, key, h)
            If refusal = "" AndAlso Not IsZero(h("PoNo")) Then refusal = "Requisition " & key.PrNo & " already has PO " & h("PoNo").Trim & "."
            If refusal = "" AndAlso Not WaitsAtPurchasing(key) Then refusal = "Requisition " & key.PrNo & " is not in purchasing."
            If Refused(reply, refusal) Then Return
            If req.Crit(15, 1) <> "Y" Then
                Dim steps As List(Of StoreRow) = RouteOf(key).Where(Function(x) x("Status").Trim.ToUpper <> "X").
                                                 OrderBy(Function(x) x("Series").Trim).ThenBy(Function(x) x("Seq").Trim).ThenBy(Function(x) x("Suffix").Trim).ToList
                For i As Integer = 0 To steps.Count - 1
                    steps(i)("Status") = If(i = 0, "W", "P")
                    steps(i)("WaitDate") = If(i = 0, Today8(), "")
                    steps(i)("ActionUser") = ""
                    steps(i)("ActionDate") = ""
                Next
                If steps.Count > 0 Then steps(0)("Comment") = "Transferred back by " & req.UserName
                DataStore.Save("route")
                SyncQueueCode(key)
            End If
            Allowed(reply)
        End Sub

        ''' <summary>
        ''' 05/10: hold a requisition for review: its purchasing flag becomes H (held), dated today
        ''' by the user. Refused for a draft or one already held.
        ''' </summary>
        <ServerCommand("*", "05", "10")>
        Public Shared Sub HoldForReview(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Dim h As StoreRow = Nothing
            Dim refusal As String = CommonRefusal(req, key, h)
            If refusal = "" AndAlso IsDraft(h) Then refusal = "Requisition " & key.PrNo & " is a draft."
            If refusal = "" AndAlso h("FinApprovedFlag").Trim.ToUpper = "H" Then refusal = "Requisition " & key.PrNo & " is already held for review."
            If Refused(reply, refusal) Then Return
            If req.Crit(15, 1) <> "Y" Then StoreAction(key, "PU", "H", Date.Today.ToString("MM/dd/yyyy", Inv), "Held for review", req.UserName)
            Allowed(reply)
        End Sub

        ''' <summary>
        ''' 05/11: the board, budget and purchasing actions of a requisition. Criteria: district,
        ''' year, requisition. Reply: 01, one 02 of three 83-character lines "BO"/"BU"/"PU", then
        ''' "Y" and the action (flag, date, agenda 8 + user 8 for the board; reason 30 + user 8 for
        ''' the others), or "N" and a message when none is recorded; 03.
        ''' </summary>
        <ServerCommand("*", "05", "11")>
        Public Shared Sub InspectFlags(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            If HeaderRow(key) Is Nothing Then
                reply.SendError("Requisition " & key.PrNo & " is not on file for year " & key.Year & ".")
                Return
            End If
            Dim lines As New Text.StringBuilder
            For Each kind As String In {"BO", "BU", "PU"}
                Dim r As StoreRow = ActionRow(key, kind)
                Dim name As String = If(kind = "BO", "board", If(kind = "BU", "budget", "purchasing"))
                If r Is Nothing Then
                    lines.Append(Fixed.Left(kind & "N" & "No " & name & " action has been recorded.", 83))
                Else
                    lines.Append(Fixed.Left(kind & "Y" & ActionText(r, If(kind = "BO", 8, 30)), 83))
                End If
            Next
            reply.Start(249)
            reply.Message("02", lines.ToString, 249, 1)
            reply.Done(249)
        End Sub

        ''' <summary>
        ''' 05/12: reset the print date of a requisition (its PO prints again): DatePrinted is kept
        ''' in OrigPrintDate when that is blank, then cleared. Refused when it was never printed.
        ''' </summary>
        <ServerCommand("*", "05", "12")>
        Public Shared Sub ResetPrintDate(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Dim h As StoreRow = Nothing
            Dim refusal As String = CommonRefusal(req, key, h)
            If refusal = "" AndAlso h("DatePrinted").Trim = "" Then refusal = "Requisition " & key.PrNo & " has not been printed."
            If Refused(reply, refusal) Then Return
            If req.Crit(15, 1) <> "Y" Then
                If h("OrigPrintDate").Trim = "" Then h("OrigPrintDate") = h("DatePrinted")
                h("DatePrinted") = ""
                DataStore.Save("po_req_header")
            End If
            Allowed(reply)
        End Sub

        ''' <summary>
        ''' 05/13, 05/14, 05/15: the board, budget and purchasing (hold/unapprove) actions. Verify
        ''' ("Y" at 15) answers 01, a 02 with the stored action (flag 1, date 10, then agenda 8 and
        ''' user 8 for the board, reason 30 and user 8 for the others) and 03. Otherwise the action
        ''' at 16 (flag), 17-26 (date MM/DD/YYYY), then 27-34 agenda and 35-42 user (board) or 27-56
        ''' reason and 57-64 user is stored and its flag put in the header (HoldBoardFlag,
        ''' HoldBudFlag, FinApprovedFlag).
        ''' </summary>
        <ServerCommand("*", "05", "13")>
        <ServerCommand("*", "05", "14")>
        <ServerCommand("*", "05", "15")>
        Public Shared Sub ApprovalAction(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Dim kind As String = If(req.CmdOption = "13", "BO", If(req.CmdOption = "14", "BU", "PU"))
            Dim textWidth As Integer = If(kind = "BO", 8, 30)
            Dim h As StoreRow = Nothing
            Dim refusal As String = CommonRefusal(req, key, h)
            If refusal = "" AndAlso IsDraft(h) Then refusal = "Requisition " & key.PrNo & " is a draft."
            If Refused(reply, refusal) Then Return
            If req.Crit(15, 1) = "Y" Then
                reply.Start(19 + textWidth)
                reply.Data({ActionText(ActionRow(key, kind), textWidth)}, 19 + textWidth)
                reply.Done(19 + textWidth)
                Return
            End If
            Dim flag As String = req.Crit(16, 1)
            If flag = "" Then
                reply.SendError("No action was given.")
                Return
            End If
            StoreAction(key, kind, flag, req.Crit(17, 10), req.Crit(27, textWidth), req.Crit(27 + textWidth, 8))
            Allowed(reply)
        End Sub

        ''' <summary>
        ''' 05/17: delete a requisition, or one item of it. Criteria: the 35-character key ("Y" at 15
        ''' verifies) and at 16-17 the item's position (01 = its first item) or blank for the whole
        ''' requisition. Refused when it has a PO, or for its only item. The whole requisition goes
        ''' with all its rows and its route; an item with its descriptions and account lines.
        ''' </summary>
        <ServerCommand("*", "05", "17")>
        Public Shared Sub DeleteRequisition(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Dim h As StoreRow = Nothing
            Dim refusal As String = CommonRefusal(req, key, h)
            If refusal = "" AndAlso Not IsZero(h("PoNo")) Then refusal = "Requisition " & key.PrNo & " has PO " & h("PoNo").Trim & " and cannot be deleted."
            Dim items As List(Of StoreRow) = DataStore.FindAll("po_req_item", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo")).OrderBy(Function(x) x.Int("LineNo")).ToList
            Dim itemText As String = req.Crit(16, 2)
            Dim position As Integer = 0
            If refusal = "" AndAlso itemText <> "" Then
                If Not Integer.TryParse(itemText, position) OrElse position < 1 OrElse position > items.Count Then
                    refusal = "Requisition " & key.PrNo & " has no item " & itemText & "."
                ElseIf items.Count = 1 Then
                    refusal = "Item " & itemText & " is the only item of requisition " & key.PrNo & "; delete the requisition."
                End If
            End If
            If Refused(reply, refusal) Then Return
            If req.Crit(15, 1) <> "Y" Then
                If position = 0 Then
                    DataStore.Delete("po_req_header", Function(x) key.Matches(x, "RefDist", "PrRefYear", "PrNo"))
                    DataStore.Delete("po_req_addtl", Function(x) key.Matches(x, "RefDist", "GlplRefYear", "GlplNo"))
                    DataStore.Delete("d_req_enc", Function(x) key.Matches(x, "RqeDist", "RqeYear", "RqeNo"))
                    For Each t As String In {"po_req_msg", "po_req_misc", "po_req_poh", "po_req_pod", "po_req_item", "po_req_desc", "po_req_acct", "po_req_action"}
                        DataStore.Delete(t, Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo"))
                    Next
                    DataStore.Delete("route", Function(x) key.Matches(x, "District", "Year", "PrNo"))
                Else
                    Dim lineNo As Integer = items(position - 1).Int("LineNo")
                    DataStore.Delete("po_req_item", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo") AndAlso x.Int("LineNo") = lineNo)
                    DataStore.Delete("po_req_desc", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo") AndAlso x.Int("LineNo") = lineNo)
                    DataStore.Delete("po_req_acct", Function(x) key.Matches(x, "RefDist", "RefYear", "PrNo") AndAlso x.Int("LineNo") = lineNo)
                End If
            End If
            Allowed(reply)
        End Sub

        ''' <summary>
        ''' 05/21: return a requisition to its originator: it leaves its route (the waiting and
        ''' pending steps become X) and becomes a draft that the originator changes and submits
        ''' again. Refused for a draft, a requisition with a PO or one not waiting in a queue.
        ''' </summary>
        <ServerCommand("*", "05", "21")>
        Public Shared Sub ReturnToOriginator(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim key As ReqKey = KeyOf(req)
            Dim h As StoreRow = Nothing
            Dim refusal As String = CommonRefusal(req, key, h)
            If refusal = "" AndAlso IsDraft(h) Then refusal = "Requisition " & key.PrNo & " is a draft."
            If refusal = "" AndAlso Not IsZero(h("PoNo")) Then refusal = "Requisition " & key.PrNo & " already has PO " & h("PoNo").Trim & "."
            If refusal = "" AndAlso WaitingStep(key) Is Nothing Then refusal = "Requisition " & key.PrNo & " is not waiting in a queue."
            If Refused(reply, refusal) Then Return
            If req.Crit(15, 1) <> "Y" Then
                EndRoute(key, req.UserName, "Returned to " & h("AuditId").Trim & " by " & req.UserName)
                h("Rfu3") = "D" & h("Rfu3").TrimStart("D"c, "d"c)
                DataStore.Save("po_req_header")
                SetCompleteStatus(key)
            End If
            Allowed(reply)
        End Sub
#End Region

#Region "Stores (05/22, 12/05), fixed asset objects (12/06), control numbers (12/50)"
        ''' <summary>
        ''' 05/22: link a requisition to a stores order. Criteria: district (3), four-digit year,
        ''' requisition (6), PO (6), warehouse (2), order number (6), site (4), mode at 32: O
        ''' (odometer check: 02 "Y" when the warehouse numbers its orders itself, AutoOrder Y in
        ''' warehouse.tsv), N (validate: the requisition has no stores order yet and the order
        ''' number is free), Y (link: the header gets WarehouseNo and SoNo, the number from the
        ''' district's counter SO&lt;warehouse&gt; when the warehouse numbers them; 02 with the
        ''' number at 64-69). 04 with the reason otherwise.
        ''' </summary>
        <ServerCommand("*", "05", "22")>
        Public Shared Sub LinkToStores(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim key As New ReqKey(district, req.Crit(4, 4), req.Crit(8, 6))
            Dim warehouse As String = req.Crit(20, 2)
            Dim orderNo As String = req.Crit(22, 6)
            Dim mode As String = req.Crit(32, 1)
            Dim w As StoreRow = DataStore.Find("warehouse", Function(x) Same(x("District"), district) AndAlso Same(x("No"), warehouse))
            If w Is Nothing Then
                reply.SendError("Warehouse " & warehouse & " is not on file.")
                Return
            End If
            Dim auto As Boolean = w("AutoOrder").Trim.ToUpper = "Y"
            If mode = "O" Then
                reply.Start(1)
                reply.Data({If(auto, "Y", "N")}, 1)
                reply.Done(1)
                Return
            End If
            Dim h As StoreRow = HeaderRow(key)
            Dim refusal As String = ""
            If h Is Nothing Then
                refusal = "Requisition " & key.PrNo & " is not on file for year " & key.Year & "."
            ElseIf IsCancelled(h) Then
                refusal = "Requisition " & key.PrNo & " has been cancelled."
            ElseIf Not IsZero(h("SoNo")) Then
                refusal = "Requisition " & key.PrNo & " is already linked to stores order " & h("SoNo").Trim & "."
            ElseIf Not auto AndAlso IsZero(orderNo) Then
                refusal = "A stores order number must be given for warehouse " & warehouse & "."
            ElseIf Not auto AndAlso DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), key.District) AndAlso Same(x("WarehouseNo"), warehouse) AndAlso Same(x("SoNo"), orderNo)) IsNot Nothing Then
                refusal = "Stores order " & Fixed.Zero(orderNo, 6) & " of warehouse " & warehouse & " is already in use."
            End If
            If Refused(reply, refusal) Then Return
            If mode <> "Y" Then
                Allowed(reply)
                Return
            End If
            If auto Then
                Do
                    orderNo = Fixed.Zero(DataStore.NextNumber(key.District, "SO" & Fixed.Zero(warehouse, 2)), 6)
                Loop While DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), key.District) AndAlso Same(x("WarehouseNo"), warehouse) AndAlso Same(x("SoNo"), orderNo)) IsNot Nothing
            End If
            h("WarehouseNo") = Fixed.Zero(warehouse, 2)
            h("SoNo") = Fixed.Zero(orderNo, 6)
            DataStore.Save("po_req_header")
            reply.Start(69)
            reply.Data({Fixed.Left(req.Criteria, 63) & Fixed.Zero(orderNo, 6)}, 69)
            reply.Done(69)
        End Sub

        ''' <summary>
        ''' 12/05: a stock item of a warehouse. Criteria: district (3), four-digit year, stock number
        ''' (6), warehouse (2). Reply: one record: district 1-3, year 4-7, stock 8-13, price 14-26,
        ''' unit 27-30, description 31-70, extended description line count 71-72, then 36-character
        ''' lines from 93; 04 when the warehouse does not stock it.
        ''' </summary>
        <ServerCommand("*", "12", "05")>
        Public Shared Sub StockItem(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim stockNo As String = req.Crit(8, 6)
            Dim warehouse As String = req.Crit(14, 2)
            Dim s As StoreRow = DataStore.Find("stock_item", Function(x) Same(x("District"), district) AndAlso Same(x("StockNo"), stockNo) AndAlso
                                                                 (warehouse = "" OrElse Same(x("Warehouse"), warehouse)))
            If s Is Nothing Then
                reply.SendError("Stock number " & stockNo & " is not stocked in warehouse " & warehouse & ".")
                Return
            End If
            Dim lines() As String = If(s("ExtDesc").Trim = "", New String() {}, s("ExtDesc").Replace(vbCr, "").Split(ControlChars.Lf))
            Dim sb As New Text.StringBuilder
            sb.Append(Fixed.Zero(district, 3)).Append(Fixed.Left(req.Crit(4, 4), 4)).Append(Fixed.Zero(stockNo, 6))
            sb.Append(Fixed.Right(s.Dec("Price").ToString("0.00", Inv), 13)).Append(Fixed.Left(s("UnitIssue"), 4)).Append(Fixed.Left(s("Description"), 40))
            sb.Append(Fixed.Zero(lines.Length, 2)).Append(Fixed.Left("", 20))
            For Each l As String In lines
                sb.Append(Fixed.Left(l, 36))
            Next
            reply.SendRecords({sb.ToString}, sb.Length)
        End Sub

        ''' <summary>
        ''' 12/06: the fixed-asset object ranges of a district. Criteria: district (3), four-digit
        ''' year. Reply: 16-character records, the first and last object of a range (8 digits each).
        ''' </summary>
        <ServerCommand("*", "12", "06")>
        Public Shared Sub FixedAssetObjects(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim district As String = req.Crit(1, 3)
            Dim records As New List(Of String)
            For Each r As StoreRow In DataStore.FindAll("fa_object_range", Function(x) Same(x("District"), district))
                records.Add(Fixed.Zero(r("FromObject"), 8) & Fixed.Zero(r("ToObject"), 8))
            Next
            reply.SendRecords(records, 16)
        End Sub

        ''' <summary>
        ''' 12/50: who uses a control number. Criteria: the control number (10). Reply: one record,
        ''' "Y" and the requisition that has it (district 3, four-digit year, requisition 6, PO 6),
        ''' or "N" when none has.
        ''' </summary>
        <ServerCommand("*", "12", "50")>
        Public Shared Sub ControlNumberInUse(ByVal req As ServerRequest, ByVal reply As ServerReply)
            Dim control As String = req.Crit(1, 10)
            Dim h As StoreRow = If(control = "", Nothing, DataStore.Find("po_req_header", Function(x) String.Equals(x("ControlNo").Trim, control, StringComparison.OrdinalIgnoreCase)))
            Dim record As String = "N"
            If h IsNot Nothing Then
                record = "Y" & Fixed.Zero(h("RefDist"), 3) & "20" & MainHandlers.Year2(h("PrRefYear")) & Fixed.Zero(h("PrNo"), 6) & Fixed.Zero(If(IsZero(h("PoNo")), "0", h("PoNo")), 6)
            End If
            reply.SendRecords({record}, 20)
        End Sub
#End Region

    End Class

End Namespace
