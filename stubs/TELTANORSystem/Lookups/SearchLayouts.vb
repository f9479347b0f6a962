' Stands in for the framework's requisition and purchase order search panels
' (TELTANORSystem.GUI.Libraries.POReqLookup): the search fields of the main window (requisition and PO
' number ranges in txtReqFrom/txtReqTo/txtPOFrom/txtPOTo, vendor, unpaid only), Search, which finds
' the matching requisitions or purchase orders of the user's district in the stand-in server's store
' and returns them as Structures.SearchLayout rows, and AdvancedSearch (its further criteria).
'
' Store tables read (columns by the record field names, dates as YYYYMMDD, blank or 0 = none):
'   po_req_header  RefDist, PrRefYear, PrNo, PoNo, Site, RemoteReqStatus, RemoteVeNo, DateAdded,
'                  DatePrinted, and QueueCode (queue the requisition waits in), CompleteStatus
'   po_req_item    RefDist, RefYear, PrNo, LineNo, Quantity, Price, DiscountAmt, Status (D: cancelled, not counted)
'   po_header      PohxDist, PohxYear, PohxNo, PohxReqNo, PohxDate, PohxDateEnt, PohxDatePaid, PohxVeNo (the vendor
'                  of a requisition that has a PO)
'   po_detail      PohxDist, PohxYear, PohxNo, PodxAtLine, PodxAtAmt
'   d_notepad      NtglDist, NtglYear, NtglType (RQ, PO or PM), NtglRefNo (requisition or PO number)
'   attachments    District, Year, ReqNo, PONo, Deleted (Y: deleted, not counted)
'   location       District, No, Name            vendor (District, No, Name; Lookups/)

Imports System.Globalization
Imports TELTANORSystem.AppServer
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations

Namespace TELTANORSystem.GUI.Libraries.POReqLookup.Structures

    ''' <summary>One requisition or purchase order found by a search, as the main window's grids show it.</summary>
    Public Structure SearchLayout
        Public District As String
        Public FiscalYear As String
        Public ReqNumber As String
        Public PONumber As String
        ''' <summary>MM/dd/yyyy, or 00/00/0000 when none.</summary>
        Public PODate As String
        Public DateEntered As String
        Public DatePrinted As String
        Public VendorNo As String
        Public VendorName As String
        ''' <summary>The total, formatted #,##0.00.</summary>
        Public Amount As String
        Public SiteNo As String
        Public SiteDesc As String
        Public NoLines As String
        ''' <summary>The requisition's remote status (X = cancelled).</summary>
        Public RemoteReq As String
        Public ReqQueueCode As String
        Public CompleteStatus As String
        Public RQNotesPresent As Boolean
        Public PONotesPresent As Boolean
        Public PMNotesPresent As Boolean
        Public AttachmentPresent As Boolean
    End Structure

End Namespace

Namespace TELTANORSystem.GUI.Libraries.POReqLookup

    ''' <summary>The further criteria of a search (set up once per session by Initialize).</summary>
    Public NotInheritable Class AdvancedSearch

        Private Sub New()
        End Sub

        ''' <summary>Only records entered on or after this date (Nothing = any).</summary>
        Public Shared Property EnteredFrom As Date?
        ''' <summary>Only records entered on or before this date (Nothing = any).</summary>
        Public Shared Property EnteredTo As Date?
        ''' <summary>Only records of this site ("" = any).</summary>
        Public Shared Property Site As String = ""
        ''' <summary>Only records of this fiscal year ("" = every year).</summary>
        Public Shared Property FiscalYear As String = ""
        ''' <summary>Most rows a search returns.</summary>
        Public Shared Property MaximumRows As Integer = 1000
        Public Shared ReadOnly Property Initialized As Boolean
            Get
                Return _Initialized
            End Get
        End Property
        Private Shared _Initialized As Boolean

        ''' <summary>Resets the further criteria to "any".</summary>
        Public Shared Sub Initialize()
            EnteredFrom = Nothing
            EnteredTo = Nothing
            Site = ""
            FiscalYear = ""
            MaximumRows = 1000
            _Initialized = True
        End Sub
    End Class

    ''' <summary>What the two search panels share: the fields, the settings and the store reads.</summary>
    Public MustInherit Class SearchLayoutPanel
        Inherits UserControl

        Public ReadOnly txtReqFrom As New TELTANORTextBox With {.Name = "txtReqFrom", .Width = 60, .MaxLength = 6}
        Public ReadOnly txtReqTo As New TELTANORTextBox With {.Name = "txtReqTo", .Width = 60, .MaxLength = 6}
        Public ReadOnly txtPOFrom As New TELTANORTextBox With {.Name = "txtPOFrom", .Width = 60, .MaxLength = 6}
        Public ReadOnly txtPOTo As New TELTANORTextBox With {.Name = "txtPOTo", .Width = 60, .MaxLength = 6}
        Public ReadOnly txtVendor As New TELTANORTextBox With {.Name = "txtVendor", .Width = 60, .MaxLength = 6}

        Protected Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Protected Sub New()
            MyBase.New()
            Size = New Size(707, 30)
            Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .Padding = New Padding(0, 3, 0, 0)}
            For Each box As TELTANORTextBox In New TELTANORTextBox() {txtReqFrom, txtReqTo, txtPOFrom, txtPOTo, txtVendor}
                box.ContentSpec = ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
            Next
            flow.Controls.Add(Caption("Req #"))
            flow.Controls.Add(txtReqFrom)
            flow.Controls.Add(Caption("to"))
            flow.Controls.Add(txtReqTo)
            flow.Controls.Add(Caption("PO #"))
            flow.Controls.Add(txtPOFrom)
            flow.Controls.Add(Caption("to"))
            flow.Controls.Add(txtPOTo)
            flow.Controls.Add(Caption("Vendor"))
            flow.Controls.Add(txtVendor)
            Controls.Add(flow)
        End Sub

        Private Shared Function Caption(ByVal text As String) As Label
            Return New Label With {.Text = text, .AutoSize = True, .Margin = New Padding(6, 6, 2, 0)}
        End Function

#Region "Designer properties"
        ''' <summary>Whether the panel shows its search fields or the records found.</summary>
        Public Property AdvancedSearchMode As LOOKUP_MODE = LOOKUP_MODE.Found
        ''' <summary>Whether the stored PDF copies may be searched too.</summary>
        Public Property AllowPDFs As Boolean
        ''' <summary>Purchase orders only when not paid yet.</summary>
        Public Property UnpaidOnly As Boolean
#End Region

#Region "Criteria"
        ''' <summary>Whether number n falls in the From/To range (From alone: that number; To alone: up to it).</summary>
        Protected Shared Function InRange(ByVal n As String, ByVal fromBox As TextBox, ByVal toBox As TextBox) As Boolean
            Dim f As String = fromBox.Text.Trim
            Dim t As String = toBox.Text.Trim
            If f = "" AndAlso t = "" Then Return True
            Dim v As Long
            If Not Long.TryParse(If(n, "").Trim, v) Then Return False
            Dim lo As Long = Long.MinValue
            Dim hi As Long = Long.MaxValue
            If f <> "" AndAlso Not Long.TryParse(f, lo) Then Return False
            If t <> "" AndAlso Not Long.TryParse(t, hi) Then Return False
            If f <> "" AndAlso t = "" Then hi = lo
            Return v >= lo AndAlso v <= hi
        End Function

        Protected Function VendorMatches(ByVal vendorNo As String) As Boolean
            Dim v As String = txtVendor.Text.Trim
            If v = "" Then Return True
            Dim a, b As Long
            If Long.TryParse(v, a) AndAlso Long.TryParse(If(vendorNo, "").Trim, b) Then Return a = b
            Return String.Equals(v, If(vendorNo, "").Trim, StringComparison.OrdinalIgnoreCase)
        End Function

        Protected Shared Function AdvancedMatches(ByVal year As String, ByVal site As String, ByVal entered As Date?) As Boolean
            If Not AdvancedSearch.Initialized Then AdvancedSearch.Initialize()
            If AdvancedSearch.FiscalYear.Trim <> "" AndAlso Num(AdvancedSearch.FiscalYear) <> Num(year) Then Return False
            If AdvancedSearch.Site.Trim <> "" AndAlso Num(AdvancedSearch.Site) <> Num(site) Then Return False
            If AdvancedSearch.EnteredFrom.HasValue AndAlso (Not entered.HasValue OrElse entered.Value < AdvancedSearch.EnteredFrom.Value.Date) Then Return False
            If AdvancedSearch.EnteredTo.HasValue AndAlso (Not entered.HasValue OrElse entered.Value > AdvancedSearch.EnteredTo.Value.Date) Then Return False
            Return True
        End Function
#End Region

#Region "Store reads"
        ''' <summary>A number's value ("0042" and "42" give 42; not a number: -1).</summary>
        Protected Shared Function Num(ByVal s As String) As Long
            Dim v As Long
            If Long.TryParse(If(s, "").Trim, v) Then Return v
            Return -1
        End Function

        Protected Shared Function Same(ByVal a As String, ByVal b As String) As Boolean
            Dim x As Long = Num(a)
            Dim y As Long = Num(b)
            If x >= 0 AndAlso y >= 0 Then Return x = y
            Return String.Equals(If(a, "").Trim, If(b, "").Trim, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>A stored YYYYMMDD (or MM/dd/yyyy) date; Nothing when blank or zero.</summary>
        Protected Shared Function StoredDate(ByVal s As String) As Date?
            Dim t As String = If(s, "").Trim
            If t = "" OrElse t.Trim("0"c, "/"c) = "" Then Return Nothing
            Dim d As Date
            If Date.TryParseExact(t, "yyyyMMdd", Inv, DateTimeStyles.None, d) Then Return d
            If Date.TryParseExact(t, "MM/dd/yyyy", Inv, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function

        Protected Shared Function ShowDate(ByVal d As Date?) As String
            If Not d.HasValue Then Return "00/00/0000"
            Return d.Value.ToString("MM/dd/yyyy", Inv)
        End Function

        Protected Shared Function VendorName(ByVal district As String, ByVal vendorNo As String) As String
            Dim v As StoreRow = DataStore.Find("vendor", Function(r) Same(r("District"), district) AndAlso Same(r("No"), vendorNo))
            Return If(v Is Nothing, "", v("Name").Trim)
        End Function

        Protected Shared Function SiteName(ByVal district As String, ByVal site As String) As String
            If If(site, "").Trim = "" Then Return ""
            Dim l As StoreRow = DataStore.Find("location", Function(r) Same(r("District"), district) AndAlso Same(r("No"), site))
            Return If(l Is Nothing, "", l("Name").Trim)
        End Function

        ''' <summary>Which notes (RQ, PO, PM) the requisition or the PO has.</summary>
        Protected Shared Sub NotesOf(ByVal district As String, ByVal year As String, ByVal reqNo As String, ByVal poNo As String, ByRef row As Structures.SearchLayout)
            For Each n As StoreRow In DataStore.FindAll("d_notepad", Function(r) Same(r("NtglDist"), district) AndAlso Same(r("NtglYear"), year))
                Dim kind As String = n("NtglType").Trim.ToUpper
                Dim ref As String = n("NtglRefNo")
                Select Case kind
                    Case "RQ"
                        If Num(reqNo) > 0 AndAlso Same(ref, reqNo) Then row.RQNotesPresent = True
                    Case "PO"
                        If Num(poNo) > 0 AndAlso Same(ref, poNo) Then row.PONotesPresent = True
                    Case "PM"
                        If Num(poNo) > 0 AndAlso Same(ref, poNo) Then row.PMNotesPresent = True
                End Select
            Next
        End Sub

        Protected Shared Function HasAttachment(ByVal district As String, ByVal year As String, ByVal reqNo As String, ByVal poNo As String) As Boolean
            Return DataStore.Find("attachments", Function(r) Same(r("District"), district) AndAlso Same(r("Year"), year) AndAlso r("Deleted").Trim.ToUpper <> "Y" AndAlso
                                       ((Num(reqNo) > 0 AndAlso Same(r("ReqNo"), reqNo)) OrElse (Num(poNo) > 0 AndAlso Same(r("PONo"), poNo)))) IsNot Nothing
        End Function

        Protected Shared Function UserDistrict() As String
            Try
                Return TELTANORNetBase.TELTANORClass.UserDiNo
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Protected Shared Function Money(ByVal d As Decimal) As String
            Return d.ToString("#,##0.00", Inv)
        End Function
#End Region

        ''' <summary>Runs the search for what was entered; the rows found, or Nothing when none.</summary>
        Public MustOverride Function Search() As Structures.SearchLayout()

    End Class

    ''' <summary>The requisition search panel.</summary>
    Public Class TELTANORRequisitionLayout
        Inherits SearchLayoutPanel

        Public Overrides Function Search() As Structures.SearchLayout()
            Dim district As String = UserDistrict()
            Dim found As New List(Of Structures.SearchLayout)
            For Each h As StoreRow In DataStore.Rows("po_req_header")
                If Not Same(h("RefDist"), district) Then Continue For
                Dim year As String = h("PrRefYear").Trim
                Dim reqNo As String = h("PrNo").Trim
                Dim poNo As String = h("PoNo").Trim
                If Not InRange(reqNo, txtReqFrom, txtReqTo) Then Continue For
                If (txtPOFrom.Text.Trim <> "" OrElse txtPOTo.Text.Trim <> "") AndAlso Not InRange(poNo, txtPOFrom, txtPOTo) Then Continue For
                ' Once the requisition has a PO, the PO header holds its vendor (and the PO's date).
                Dim po As StoreRow = If(Num(poNo) > 0, POHandlers.POHeaderRow(district, year, poNo), Nothing)
                Dim vendorNo As String = If(po Is Nothing, h("RemoteVeNo"), po("PohxVeNo"))
                If Not VendorMatches(vendorNo) Then Continue For
                Dim entered As Date? = StoredDate(h("DateAdded"))
                If Not AdvancedMatches(year, h("Site"), entered) Then Continue For

                Dim r As New Structures.SearchLayout With {
                    .District = h("RefDist").Trim, .FiscalYear = year, .ReqNumber = reqNo, .PONumber = poNo,
                    .DateEntered = ShowDate(entered), .DatePrinted = ShowDate(StoredDate(h("DatePrinted"))),
                    .VendorNo = vendorNo.Trim, .VendorName = VendorName(district, vendorNo),
                    .SiteNo = h("Site").Trim, .SiteDesc = SiteName(district, h("Site")),
                    .RemoteReq = h("RemoteReqStatus").Trim, .ReqQueueCode = h("QueueCode").Trim, .CompleteStatus = h("CompleteStatus").Trim}
                r.PODate = ShowDate(If(po Is Nothing, Nothing, StoredDate(po("PohxDate"))))
                Dim items As List(Of StoreRow) = DataStore.FindAll("po_req_item", Function(x) Same(x("RefDist"), district) AndAlso Same(x("RefYear"), year) AndAlso Same(x("PrNo"), reqNo) AndAlso
                                                                              x("Status").Trim.ToUpper <> ChgHandlers.DeletedItem)
                Dim total As Decimal = items.Sum(Function(i) i.Dec("Quantity") * i.Dec("Price") - i.Dec("DiscountAmt"))
                r.Amount = Money(total)
                r.NoLines = items.Count.ToString(Inv)
                NotesOf(district, year, reqNo, poNo, r)
                r.AttachmentPresent = HasAttachment(district, year, reqNo, poNo)
                found.Add(r)
                If found.Count >= AdvancedSearch.MaximumRows Then Exit For
            Next
            If found.Count = 0 Then Return Nothing
            Return found.OrderBy(Function(x) Num(x.FiscalYear)).ThenBy(Function(x) Num(x.ReqNumber)).ToArray
        End Function
    End Class

    ''' <summary>The purchase order search panel.</summary>
    Public Class TELTANORPurchaseOrderLayout
        Inherits SearchLayoutPanel

        Public Overrides Function Search() As Structures.SearchLayout()
            Dim district As String = UserDistrict()
            Dim found As New List(Of Structures.SearchLayout)
            For Each p As StoreRow In DataStore.Rows("po_header")
                If Not Same(p("PohxDist"), district) Then Continue For
                Dim year As String = p("PohxYear").Trim
                Dim poNo As String = p("PohxNo").Trim
                Dim reqNo As String = p("PohxReqNo").Trim
                If Not InRange(poNo, txtPOFrom, txtPOTo) Then Continue For
                If (txtReqFrom.Text.Trim <> "" OrElse txtReqTo.Text.Trim <> "") AndAlso Not InRange(reqNo, txtReqFrom, txtReqTo) Then Continue For
                If Not VendorMatches(p("PohxVeNo")) Then Continue For
                If UnpaidOnly AndAlso StoredDate(p("PohxDatePaid")).HasValue Then Continue For
                Dim req As StoreRow = If(Num(reqNo) > 0, DataStore.Find("po_req_header", Function(x) Same(x("RefDist"), district) AndAlso Same(x("PrRefYear"), year) AndAlso Same(x("PrNo"), reqNo)), Nothing)
                Dim site As String = If(req Is Nothing, "", req("Site").Trim)
                Dim entered As Date? = StoredDate(p("PohxDateEnt"))
                If Not AdvancedMatches(year, site, entered) Then Continue For

                Dim r As New Structures.SearchLayout With {
                    .District = p("PohxDist").Trim, .FiscalYear = year, .PONumber = poNo, .ReqNumber = reqNo,
                    .PODate = ShowDate(StoredDate(p("PohxDate"))), .DateEntered = ShowDate(entered),
                    .DatePrinted = ShowDate(If(req Is Nothing, Nothing, StoredDate(req("DatePrinted")))),
                    .VendorNo = p("PohxVeNo").Trim, .VendorName = VendorName(district, p("PohxVeNo")),
                    .SiteNo = site, .SiteDesc = SiteName(district, site),
                    .RemoteReq = If(req Is Nothing, "", req("RemoteReqStatus").Trim), .ReqQueueCode = "", .CompleteStatus = ""}
                Dim lines As List(Of StoreRow) = DataStore.FindAll("po_detail", Function(x) Same(x("PohxDist"), district) AndAlso Same(x("PohxYear"), year) AndAlso Same(x("PohxNo"), poNo))
                Dim total As Decimal = 0D
                For Each l As StoreRow In lines
                    total += l.Dec("PodxAtAmt")
                Next
                r.Amount = Money(total)
                r.NoLines = lines.Count.ToString(Inv)
                NotesOf(district, year, reqNo, poNo, r)
                r.AttachmentPresent = HasAttachment(district, year, reqNo, poNo)
                found.Add(r)
                If found.Count >= AdvancedSearch.MaximumRows Then Exit For
            Next
            If found.Count = 0 Then Return Nothing
            Return found.OrderBy(Function(x) Num(x.FiscalYear)).ThenBy(Function(x) Num(x.PONumber)).ToArray
        End Function
    End Class

End Namespace
