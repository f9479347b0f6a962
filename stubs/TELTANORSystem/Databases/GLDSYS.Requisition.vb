' Stands in for the framework's requisition and purchase-order record types in
' TELTANORSystem.Databases.GLDSYS (the segments MD, GLPL, GD, RQE, POH, POD, DLX, IDX, XDX/XDXP that the
' requisition and change-order code sends and reads). Each is a value type with New("Initialize"),
' Shared GetSize(dataType), FromString(text, dataType) and AsString(dataType) over the fixed-width
' layout declared in it (see RecordLayout for the kinds). The server stand-in writes and reads its
' rows with the same types.

Namespace TELTANORSystem.Databases.GLDSYS

    ''' <summary>Requisition header (segment MD): keys, requestor, vendor, dates, status flags.</summary>
    Public Structure PO_REQ_HEADER

        Public Property RefDist As String
        Public Property PrRefYear As String
        Public Property PrNo As String
        Public Property PoRefDist As String
        Public Property PoRefYear As String
        Public Property PoNo As String
        Public Property YrNo As String
        Public Property Site As Integer
        Public Property Status As String
        Public Property RemoteReqStatus As String
        Public Property Requestor As String
        Public Property RequiredDeliveryDate As Date
        Public Property BuyerCode As String
        Public Property RemoteVeNo As String
        Public Property RemoteVeAddrNo As String
        Public Property RemoteDate As Date
        Public Property TaxPct As Double
        Public Property DiscountPct As Double
        Public Property ControlNo As String
        Public Property WarehouseNo As String
        Public Property PoType As String
        Public Property CommodityCode As String
        Public Property ConfMsg As Integer
        Public Property BoardDesc As String
        Public Property ReleasedFlag As String
        Public Property ShipAddress As Integer
        Public Property SoNo As String
        Public Property CoNo As String
        Public Property VeCoNo As String
        Public Property PrintCount As String
        Public Property CreatedFromReqNo As String
        Public Property FinApprovedFlag As String
        Public Property HoldBudFlag As String
        Public Property HoldBoardFlag As String
        Public Property RemoteAdminAppFlag As String
        Public Property DateAdded As Date
        Public Property DateChged As Date
        Public Property DatePrinted As Date
        Public Property OrigPrintDate As Date
        Public Property AuditId As String
        Public Property AuditTime As Integer
        Public Property Rfu3 As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(PO_REQ_HEADER),
            "RefDist                S 2",
            "PrRefYear              S 2",
            "PrNo                   S 6",
            "PoRefDist              S 2",
            "PoRefYear              S 2",
            "PoNo                   S 6",
            "YrNo                   S 2",
            "Site                   N 4",
            "Status                 S 1",
            "RemoteReqStatus        S 1",
            "Requestor              S 30",
            "RequiredDeliveryDate   T 8",
            "BuyerCode              S 4",
            "RemoteVeNo             S 6",
            "RemoteVeAddrNo         S 2",
            "RemoteDate             T 8",
            "TaxPct                 D 8.3",
            "DiscountPct            D 8.3",
            "ControlNo              S 10",
            "WarehouseNo            S 2",
            "PoType                 S 2",
            "CommodityCode          S 12",
            "ConfMsg                N 2",
            "BoardDesc              S 30",
            "ReleasedFlag           S 1",
            "ShipAddress            N 4",
            "SoNo                   S 6",
            "CoNo                   S 2",
            "VeCoNo                 S 3",
            "PrintCount             S 2",
            "CreatedFromReqNo       S 6",
            "FinApprovedFlag        S 1",
            "HoldBudFlag            S 1",
            "HoldBoardFlag          S 1",
            "RemoteAdminAppFlag     S 1",
            "DateAdded              T 8",
            "DateChged              T 8",
            "DatePrinted            T 8",
            "OrigPrintDate          T 8",
            "AuditId                S 8",
            "AuditTime              N 8",
            "Rfu3                   S 20")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            RefDist = ""
            PrRefYear = ""
            PrNo = ""
            PoRefDist = ""
            PoRefYear = ""
            PoNo = ""
            YrNo = ""
            Site = 0
            Status = ""
            RemoteReqStatus = ""
            Requestor = ""
            RequiredDeliveryDate = RecordLayout.ZeroDate
            BuyerCode = ""
            RemoteVeNo = ""
            RemoteVeAddrNo = ""
            RemoteDate = RecordLayout.ZeroDate
            TaxPct = 0
            DiscountPct = 0
            ControlNo = ""
            WarehouseNo = ""
            PoType = ""
            CommodityCode = ""
            ConfMsg = 0
            BoardDesc = ""
            ReleasedFlag = ""
            ShipAddress = 0
            SoNo = ""
            CoNo = ""
            VeCoNo = ""
            PrintCount = ""
            CreatedFromReqNo = ""
            FinApprovedFlag = ""
            HoldBudFlag = ""
            HoldBoardFlag = ""
            RemoteAdminAppFlag = ""
            DateAdded = RecordLayout.ZeroDate
            DateChged = RecordLayout.ZeroDate
            DatePrinted = RecordLayout.ZeroDate
            OrigPrintDate = RecordLayout.ZeroDate
            AuditId = ""
            AuditTime = 0
            Rfu3 = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As PO_REQ_HEADER
            Return DirectCast(Layout.Read(text), PO_REQ_HEADER)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>Requisition additional data (segment GLPL): terms, FOB, routing group, misc text and date.</summary>
    Public Structure PO_REQ_ADDTL

        Public Property GlplNo As String
        Public Property GlplRefYear As String
        Public Property GlplTerms As String
        Public Property GlplFob As String
        Public Property GlplGroup As String
        Public Property GlplMiscDate As Date
        Public Property GlplMisc As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(PO_REQ_ADDTL),
            "GlplNo                 S 6",
            "GlplRefYear            S 2",
            "GlplTerms              S 30",
            "GlplFob                S 30",
            "GlplGroup              S 12",
            "GlplMiscDate           T 8",
            "GlplMisc               S 30")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            GlplNo = ""
            GlplRefYear = ""
            GlplTerms = ""
            GlplFob = ""
            GlplGroup = ""
            GlplMiscDate = RecordLayout.ZeroDate
            GlplMisc = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As PO_REQ_ADDTL
            Return DirectCast(Layout.Read(text), PO_REQ_ADDTL)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>One begin/end message line of a requisition (segment GD).</summary>
    Public Structure PO_REQ_MSG

        Public Property RefDist As String
        Public Property RefYear As String
        Public Property PrNo As String
        Public Property LineNo As String
        Public Property Tag As String
        Public Property Kind As String
        Public Property SeqNo As String
        Public Property MsgId As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(PO_REQ_MSG),
            "RefDist                S 2",
            "RefYear                S 2",
            "PrNo                   S 6",
            "LineNo                 S 2",
            "Tag                    S 1",
            "Kind                   S 1",
            "SeqNo                  S 2",
            "MsgId                  S 6")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            RefDist = ""
            RefYear = ""
            PrNo = ""
            LineNo = ""
            Tag = ""
            Kind = ""
            SeqNo = ""
            MsgId = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As PO_REQ_MSG
            Return DirectCast(Layout.Read(text), PO_REQ_MSG)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>One requisition encumbrance line (segment RQE): account and amount.</summary>
    Public Structure D_REQ_ENC

        Public Property RqeDist As String
        Public Property RqeYear As String
        Public Property RqeNo As String
        Public Property RqeDiNo As String
        Public Property RqeYrNo As String
        Public Property RqeSeqNo As Integer
        Public Property RqeDate As Date
        Public Property RqeDesc As String
        Public Property RqeRqFlag As String
        Public Property RqeAcctclass As String
        Public Property RqeAmount As Decimal
        Public Property RqeRfu As String
        Public Property RqeAuditDate As Date
        Public Property RqeAuditId As String
        Public Property RqeAuditTime As Integer

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(D_REQ_ENC),
            "RqeDist                S 2",
            "RqeYear                S 2",
            "RqeNo                  S 6",
            "RqeDiNo                S 2",
            "RqeYrNo                S 2",
            "RqeSeqNo               N 4",
            "RqeDate                T 8",
            "RqeDesc                S 30",
            "RqeRqFlag              S 1",
            "RqeAcctclass           S 50",
            "RqeAmount              D 16.2",
            "RqeRfu                 S 20",
            "RqeAuditDate           T 8",
            "RqeAuditId             S 8",
            "RqeAuditTime           N 8")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            RqeDist = ""
            RqeYear = ""
            RqeNo = ""
            RqeDiNo = ""
            RqeYrNo = ""
            RqeSeqNo = 0
            RqeDate = RecordLayout.ZeroDate
            RqeDesc = ""
            RqeRqFlag = ""
            RqeAcctclass = ""
            RqeAmount = 0
            RqeRfu = ""
            RqeAuditDate = RecordLayout.ZeroDate
            RqeAuditId = ""
            RqeAuditTime = 0
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As D_REQ_ENC
            Return DirectCast(Layout.Read(text), D_REQ_ENC)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>Purchase order header (segment POH).</summary>
    Public Structure PO_HEADER

        Public Property PohxDist As String
        Public Property PohxYear As String
        Public Property PohxNo As String
        Public Property PohxReqNo As String
        Public Property PohxDesc As String
        Public Property PohxDate As Date
        Public Property PohxDateEnt As Date
        Public Property PohxDatePaid As Date
        Public Property PohxApprovedFlag As String
        Public Property PohxType As String
        Public Property PohxVeNo As String
        Public Property PohxVeAddrNo As String
        Public Property PohxAtiMax As Integer
        Public Property PohxEcommerceFlag As String
        Public Property PohxAuditDate As Date
        Public Property PohxAuditId As String
        Public Property PohxAuditTime As Integer

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(PO_HEADER),
            "PohxDist               S 2",
            "PohxYear               S 2",
            "PohxNo                 S 6",
            "PohxReqNo              S 6",
            "PohxDesc               S 30",
            "PohxDate               T 8",
            "PohxDateEnt            T 8",
            "PohxDatePaid           T 8",
            "PohxApprovedFlag       S 1",
            "PohxType               S 2",
            "PohxVeNo               S 6",
            "PohxVeAddrNo           S 2",
            "PohxAtiMax             N 4",
            "PohxEcommerceFlag      S 1",
            "PohxAuditDate          T 8",
            "PohxAuditId            S 8",
            "PohxAuditTime          N 8")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            PohxDist = ""
            PohxYear = ""
            PohxNo = ""
            PohxReqNo = ""
            PohxDesc = ""
            PohxDate = RecordLayout.ZeroDate
            PohxDateEnt = RecordLayout.ZeroDate
            PohxDatePaid = RecordLayout.ZeroDate
            PohxApprovedFlag = ""
            PohxType = ""
            PohxVeNo = ""
            PohxVeAddrNo = ""
            PohxAtiMax = 0
            PohxEcommerceFlag = ""
            PohxAuditDate = RecordLayout.ZeroDate
            PohxAuditId = ""
            PohxAuditTime = 0
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As PO_HEADER
            Return DirectCast(Layout.Read(text), PO_HEADER)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>One purchase order account line (segment POD).</summary>
    Public Structure PO_DETAIL

        Public Property PodxAtLine As String
        Public Property PodxAtAcctclass As String
        Public Property PodxAtAmt As Decimal
        Public Property PodxAtStat As String
        Public Property PodxAtOvTrans As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(PO_DETAIL),
            "PodxAtLine             S 4",
            "PodxAtAcctclass        S 50",
            "PodxAtAmt              D 16.2",
            "PodxAtStat             S 2",
            "PodxAtOvTrans          S 1")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            PodxAtLine = ""
            PodxAtAcctclass = ""
            PodxAtAmt = 0
            PodxAtStat = ""
            PodxAtOvTrans = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As PO_DETAIL
            Return DirectCast(Layout.Read(text), PO_DETAIL)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>One requisition item (segment DLX).</summary>
    Public Structure PO_REQ_ITEM

        Public Property RefYear As String
        Public Property LineNo As String
        Public Property ItemNo As String
        Public Property Kind As String
        Public Property Status As String
        Public Property SkNo As String
        Public Property Quantity As Decimal
        Public Property UnitIssue As String
        Public Property Price As Decimal
        Public Property SubjTax As String
        Public Property Asset As String
        Public Property AcctSplit As String
        Public Property DiscountFlag As String
        Public Property DiscountPct As Double
        Public Property DiscountAmt As Decimal

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(PO_REQ_ITEM),
            "RefYear                S 2",
            "LineNo                 S 4",
            "ItemNo                 S 4",
            "Kind                   S 1",
            "Status                 S 1",
            "SkNo                   S 6",
            "Quantity               D 14.4",
            "UnitIssue              S 4",
            "Price                  D 16.4",
            "SubjTax                S 1",
            "Asset                  S 1",
            "AcctSplit              S 1",
            "DiscountFlag           S 1",
            "DiscountPct            D 8.3",
            "DiscountAmt            D 16.2")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            RefYear = ""
            LineNo = ""
            ItemNo = ""
            Kind = ""
            Status = ""
            SkNo = ""
            Quantity = 0
            UnitIssue = ""
            Price = 0
            SubjTax = ""
            Asset = ""
            AcctSplit = ""
            DiscountFlag = ""
            DiscountPct = 0
            DiscountAmt = 0
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As PO_REQ_ITEM
            Return DirectCast(Layout.Read(text), PO_REQ_ITEM)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>One description line of a requisition item (segment IDX).</summary>
    Public Structure PO_REQ_DESC

        Public Property RefYear As String
        Public Property LineNo As String
        Public Property Seq As String
        Public Property Desc As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(PO_REQ_DESC),
            "RefYear                S 2",
            "LineNo                 S 4",
            "Seq                    S 2",
            "Desc                   S 100")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            RefYear = ""
            LineNo = ""
            Seq = ""
            Desc = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        ''' <summary>The record from its text; the line comes back as written, without the padding of its fixed width.</summary>
        Public Function FromString(ByVal text As String, ByVal dataType As String) As PO_REQ_DESC
            Dim r As PO_REQ_DESC = DirectCast(Layout.Read(text), PO_REQ_DESC)
            r.Desc = r.Desc.TrimEnd(" "c)
            Return r
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>One account line of a requisition item, or of the header when LineNo is 0000 (segments XDX, XDXP).</summary>
    Public Structure PO_REQ_ACCT

        Public Property RefDist As String
        Public Property RefYear As String
        Public Property PrNo As String
        Public Property LineNo As String
        Public Property AcctLine As String
        Public Property Percent As Double
        Public Property Amount As Decimal
        Public Property Tax As Decimal

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(PO_REQ_ACCT),
            "RefDist                S 2",
            "RefYear                S 2",
            "PrNo                   S 6",
            "LineNo                 S 4",
            "AcctLine               S 4",
            "Percent                D 8.3",
            "Amount                 D 16.2",
            "Tax                    D 16.2")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            RefDist = ""
            RefYear = ""
            PrNo = ""
            LineNo = ""
            AcctLine = ""
            Percent = 0
            Amount = 0
            Tax = 0
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As PO_REQ_ACCT
            Return DirectCast(Layout.Read(text), PO_REQ_ACCT)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure
End Namespace
