' Stands in for the framework's master-file record types in TELTANORSystem.Databases.GLDSYS (district,
' vendor, queues, program options, PO types, buyers, ship-to addresses, commodities, messages, routing
' groups, notes). Each is a value type with New("Initialize") (or New(Nothing)), Shared
' GetSize(dataType), FromString(text, dataType) and AsString(dataType) over the fixed-width layout
' declared in it (see RecordLayout for the kinds). The server stand-in writes its replies with them.

Namespace TELTANORSystem.Databases.GLDSYS

    ''' <summary>A district and fiscal year: its name and the layout of its account classes (fields, lengths, delimiters, types).</summary>
    Public Structure DISTRICT

        Public Property No As String
        Public Property YrNo As String
        Public Property Name As String
        Public Property AcctTitle As String
        Public Property AcNoFields As Integer
        Public Property AcFieldLen As Integer()
        Public Property AcFieldStart As Integer()
        Public Property AcFieldDelim As String()
        Public Property AcFieldType As String()
        Public Property ObjectLoc As Integer
        Public Property AcctclassLen As Integer
        Public Property AcctPreset As String
        Public Property ActbalFlag As String
        Public Property OveridePwd As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(DISTRICT),
            "No                     S 2",
            "YrNo                   S 2",
            "Name                   S 30",
            "AcctTitle              S 60",
            "AcNoFields             N 2",
            "AcFieldLen             N 2     x10",
            "AcFieldStart           N 2     x10",
            "AcFieldDelim           S 1     x10",
            "AcFieldType            S 1     x10",
            "ObjectLoc              N 2",
            "AcctclassLen           N 2",
            "AcctPreset             S 50",
            "ActbalFlag             S 2",
            "OveridePwd             S 8")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            No = ""
            YrNo = ""
            Name = ""
            AcctTitle = ""
            AcNoFields = 0
            AcFieldLen = New Integer(9) {}
            AcFieldStart = New Integer(9) {}
            AcFieldDelim = Enumerable.Repeat("", 10).ToArray()
            AcFieldType = Enumerable.Repeat("", 10).ToArray()
            ObjectLoc = 0
            AcctclassLen = 0
            AcctPreset = ""
            ActbalFlag = ""
            OveridePwd = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As DISTRICT
            Return DirectCast(Layout.Read(text), DISTRICT)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>A vendor: order address, remit-to address, deleted flag and shipping percent.</summary>
    Public Structure VENDOR

        Public Property No As String
        Public Property Name As String
        Public Property Addr1 As String
        Public Property Addr2 As String
        Public Property Addr3 As String
        Public Property City As String
        Public Property State As String
        Public Property Zip As String
        Public Property Rname As String
        Public Property Raddr1 As String
        Public Property Raddr2 As String
        Public Property Raddr3 As String
        Public Property Rcity As String
        Public Property Rstate As String
        Public Property Rzip As String
        Public Property Deleted As String
        Public Property ShipPct As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(VENDOR),
            "No                     S 6",
            "Name                   S 30",
            "Addr1                  S 30",
            "Addr2                  S 30",
            "Addr3                  S 30",
            "City                   S 20",
            "State                  S 2",
            "Zip                    S 10",
            "Rname                  S 30",
            "Raddr1                 S 30",
            "Raddr2                 S 30",
            "Raddr3                 S 30",
            "Rcity                  S 20",
            "Rstate                 S 2",
            "Rzip                   S 10",
            "Deleted                S 1",
            "ShipPct                S 6")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            No = ""
            Name = ""
            Addr1 = ""
            Addr2 = ""
            Addr3 = ""
            City = ""
            State = ""
            Zip = ""
            Rname = ""
            Raddr1 = ""
            Raddr2 = ""
            Raddr3 = ""
            Rcity = ""
            Rstate = ""
            Rzip = ""
            Deleted = ""
            ShipPct = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As VENDOR
            Return DirectCast(Layout.Read(text), VENDOR)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>A routing queue of a district.</summary>
    Public Structure M_REQ_QUEUE

        Public Property RqqeQueue As String
        Public Property RqqeName As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(M_REQ_QUEUE),
            "RqqeQueue              S 12",
            "RqqeName               S 30")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            RqqeQueue = ""
            RqqeName = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As M_REQ_QUEUE
            Return DirectCast(Layout.Read(text), M_REQ_QUEUE)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>A program option of a district (e.g. PXENCM, PXFOB1, PXTRM1): its data text.</summary>
    Public Structure PROGRAM_OPTION

        Public Property Data As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(PROGRAM_OPTION),
            "Data                   S 120")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            Data = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As PROGRAM_OPTION
            Return DirectCast(Layout.Read(text), PROGRAM_OPTION)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>The cash/supplies object range option: the object numbers GlBeg to GlEnd.</summary>
    Public Structure CSSF_OPTION

        Public Property GlBeg As String
        Public Property GlEnd As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(CSSF_OPTION),
            "GlBeg                  S 6",
            "GlEnd                  S 6")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            GlBeg = ""
            GlEnd = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As CSSF_OPTION
            Return DirectCast(Layout.Read(text), CSSF_OPTION)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>A purchase order type of a district.</summary>
    Public Structure M_PO_TYPE
        Implements TELTANORSystem.TELTANORNetBase.IMasterfileRetriever

        Public Property PotDist As String
        Public Property PotType As String
        Public Property PotDesc As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(M_PO_TYPE),
            "PotDist                S 2",
            "PotType                S 2",
            "PotDesc                S 30")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            PotDist = ""
            PotType = ""
            PotDesc = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As M_PO_TYPE
            Return DirectCast(Layout.Read(text), M_PO_TYPE)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>A buyer of a district.</summary>
    Public Structure M_BUYER_MASTER
        Implements TELTANORSystem.TELTANORNetBase.IMasterfileRetriever

        Public Property BuyDist As String
        Public Property BuyBuyer As String
        Public Property BuyName As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(M_BUYER_MASTER),
            "BuyDist                S 2",
            "BuyBuyer               S 4",
            "BuyName                S 30")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            BuyDist = ""
            BuyBuyer = ""
            BuyName = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As M_BUYER_MASTER
            Return DirectCast(Layout.Read(text), M_BUYER_MASTER)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>A ship-to address: number and six text lines.</summary>
    Public Structure D_SHIP_ADDRESS

        Public Property DsdRefDist As String
        Public Property DsdNo As String
        Public Property DsdDiNo As String
        Public Property DsdShipText As String()

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(D_SHIP_ADDRESS),
            "DsdRefDist             S 2",
            "DsdNo                  S 4",
            "DsdDiNo                S 2",
            "DsdShipText            S 30    x6")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            DsdRefDist = ""
            DsdNo = ""
            DsdDiNo = ""
            DsdShipText = Enumerable.Repeat("", 6).ToArray()
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As D_SHIP_ADDRESS
            Return DirectCast(Layout.Read(text), D_SHIP_ADDRESS)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>A commodity code of a district.</summary>
    Public Structure M_COMMODITY

        Public Property CmtDist As String
        Public Property CmtCode As String
        Public Property CmtName As String
        Public Property CmtNameAbbr As String
        Public Property CmtAuditDate As Date
        Public Property CmtAuditId As String
        Public Property CmtAuditTime As Integer

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(M_COMMODITY),
            "CmtDist                S 2",
            "CmtCode                S 12",
            "CmtName                S 30",
            "CmtNameAbbr            S 10",
            "CmtAuditDate           T 8",
            "CmtAuditId             S 8",
            "CmtAuditTime           N 8")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            CmtDist = ""
            CmtCode = ""
            CmtName = ""
            CmtNameAbbr = ""
            CmtAuditDate = RecordLayout.ZeroDate
            CmtAuditId = ""
            CmtAuditTime = 0
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As M_COMMODITY
            Return DirectCast(Layout.Read(text), M_COMMODITY)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>A library message: its id and ten text lines.</summary>
    Public Structure D_MSG_LIBRARY

        Public Property MsgId As String
        Public Property MsgTxt As String()

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(D_MSG_LIBRARY),
            "MsgId                  S 6",
            "MsgTxt                 S 60    x10")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            MsgId = ""
            MsgTxt = Enumerable.Repeat("", 10).ToArray()
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As D_MSG_LIBRARY
            Return DirectCast(Layout.Read(text), D_MSG_LIBRARY)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>A user's membership of a routing group.</summary>
    Public Structure D_REQ_USER_GROUP

        Public Property RqugDiUser As String
        Public Property RqugUser As String
        Public Property RqugGroup As String
        Public Property RqugPrimary As String

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(D_REQ_USER_GROUP),
            "RqugDiUser             S 2",
            "RqugUser               S 16",
            "RqugGroup              S 12",
            "RqugPrimary            S 1")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            RqugDiUser = ""
            RqugUser = ""
            RqugGroup = ""
            RqugPrimary = ""
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As D_REQ_USER_GROUP
            Return DirectCast(Layout.Read(text), D_REQ_USER_GROUP)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure

    ''' <summary>One line of a note on a PO, requisition or payment (type PO, RQ, PM).</summary>
    Public Structure D_NOTEPAD

        Public Property NtglDist As String
        Public Property NtglYear As String
        Public Property NtglType As String
        Public Property NtglRefNo As String
        Public Property NtglSeqNo As String
        Public Property NtglText As String
        Public Property NtglAuditId As String
        Public Property NtglAuditDate As Date
        Public Property NtglAuditTime As Integer

        ' Layout: field, kind, width [xCount] (see RecordLayout).
        Private Shared ReadOnly Layout As New RecordLayout(GetType(D_NOTEPAD),
            "NtglDist               S 2",
            "NtglYear               S 2",
            "NtglType               S 4",
            "NtglRefNo              S 20",
            "NtglSeqNo              S 8",
            "NtglText               S 60",
            "NtglAuditId            S 8",
            "NtglAuditDate          T 8",
            "NtglAuditTime          N 8")

        ''' <summary>A blank record (texts empty, numbers zero, arrays sized).</summary>
        Public Sub New(ByVal how As String)
            NtglDist = ""
            NtglYear = ""
            NtglType = ""
            NtglRefNo = ""
            NtglSeqNo = ""
            NtglText = ""
            NtglAuditId = ""
            NtglAuditDate = RecordLayout.ZeroDate
            NtglAuditTime = 0
        End Sub

        Public Shared Function GetSize(ByVal dataType As String) As Integer
            Return Layout.Size
        End Function

        Public Function FromString(ByVal text As String, ByVal dataType As String) As D_NOTEPAD
            Return DirectCast(Layout.Read(text), D_NOTEPAD)
        End Function

        Public Function AsString(ByVal dataType As String) As String
            Return Layout.Write(Me)
        End Function
    End Structure
End Namespace
