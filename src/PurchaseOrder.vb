Option Strict Off
Option Explicit On

Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures

''' <summary>
''' One purchase order as the server keeps it: the PO header, its account lines and, when the PO
''' came from a requisition, that requisition's header. It talks to the server the way Requisition
''' does (the shared _IsProcessing wait, handlers on EntryPoint._SCB, task GLD/GLPXCM/GENERAL).
'''
''' Commands used:
'''  05/03 flag Y  read a PO, through the requisition read Requisition.RequisitionRecord sends.
'''                Criteria 74 chars: 1-2 district, 3-4 year, 5-14 requisition (zero here),
'''                15-24 PO number (zero-filled to 10), rest blank. Reply 02 (may come several
'''                times): tagged segments, each a 4-char tag, a 4-digit length L and L chars of
'''                record; of them this class keeps "POH " PO_HEADER, "POD " PO_DETAIL (one per
'''                account line) and "MD  " PO_REQ_HEADER of the requisition the PO belongs to
'''                (absent for a PO without requisition). strRec_Size is the length of the
'''                segment block. 03 done, 04 error text.
'''  04/09 flag Y  maintain a PO. Criteria: a 20-char key, then tagged segments as in 05/03.
'''                Key: 1 action, 2-3 district, 4-5 year, 6-11 PO number, 12 "Y" = give the
'''                new PO the district's next automatic number (add only), 13-16 account line
'''                (PodxAtLine, line actions only), 17-20 blank.
'''                Actions: "A" add the PO (segments POH + one POD per line),
'''                         "C" change the PO header (segment POH),
'''                         "D" delete the PO with all its lines (no segment),
'''                         "L" add one account line (segment POD, the server numbers the line),
'''                         "M" change one account line (segment POD),
'''                         "X" delete one account line (no segment).
'''                Reply 02: chars 1-6 the PO number (the assigned one after an automatic add).
'''                03 done (success), 04 error text (nothing stored).
''' </summary>
Public Class PurchaseOrder

    Private _POHeaderRec As New PO_HEADER("Initialize")
    Private _PODRecord() As PO_DETAIL
    ' Nothing (no requisition number) when the PO has no requisition header on file.
    Private _POReqHeader As PO_REQ_HEADER
    Private _intPODRecord As Integer = 0

    Private _MySocket As TELTANORSocketProxy
    ' Which request the running reply belongs to: 1 read, 3 maintain.
    Private _intRecordCall As Integer = 0
    Private _ReturnedPONumber As String = ""
    Private _ServerError As String = ""
    Private _booCallSuccessful As Boolean = False

    ' District and year asked for by the last read; used until a header arrives.
    Private _OriginalCallDist As String = ""
    Private _OriginalCallYear As String = ""

    ' Outcome of the last add, header update, account line change and delete.
    Public AddSuccessful As Boolean = False
    Public UpdateSuccessful As Boolean = False
    Public UpdateAccountSuccessful As Boolean = False
    Public DeleteSuccessful As Boolean = False

    ' Grid row of the account line the user is on (index into AccountClassInfo).
    Public ActiveAccountLine As Integer = 0
    ' Set from the PO type option (12/02): the PO type must be validated on entry.
    Public TypeNeedsValidated As Boolean = False

    Public Sub New()
    End Sub

#Region "Properties"
    Public ReadOnly Property District() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxDist) OrElse _POHeaderRec.PohxDist.Trim = "" Then
                    Return _OriginalCallDist
                End If
                Return _POHeaderRec.PohxDist.Trim.PadLeft(2, "0"c)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property Year() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxYear) OrElse _POHeaderRec.PohxYear.Trim = "" Then
                    Return _OriginalCallYear
                End If
                Return _POHeaderRec.PohxYear.Trim.PadLeft(2, "0"c)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property PONumber() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxNo) Then
                    Return ""
                End If
                Return _POHeaderRec.PohxNo
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The requisition the PO was made from, six digits; "000000" when it has none.
    ''' </summary>
    Public ReadOnly Property ReqNumber() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxReqNo) OrElse _POHeaderRec.PohxReqNo.Trim = "" Then
                    Return "000000"
                End If
                Return _POHeaderRec.PohxReqNo.Trim.PadLeft(6, "0"c)
            Catch ex As Exception
                Return "000000"
            End Try
        End Get
    End Property

    Public Property Description() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxDesc) Then Return ""
                Return _POHeaderRec.PohxDesc
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            _POHeaderRec.PohxDesc = value
        End Set
    End Property

    Public Property PODate() As Date
        Get
            Try
                Return _POHeaderRec.PohxDate
            Catch ex As Exception
                Return #12:00:00 AM#
            End Try
        End Get
        Set(ByVal value As Date)
            _POHeaderRec.PohxDate = value
        End Set
    End Property

    Public Property ApprovedFlag() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxApprovedFlag) Then Return ""
                Return _POHeaderRec.PohxApprovedFlag
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            _POHeaderRec.PohxApprovedFlag = value
        End Set
    End Property

    Public Property Vendor() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxVeNo) Then Return ""
                Return _POHeaderRec.PohxVeNo
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            _POHeaderRec.PohxVeNo = value.Trim.PadLeft(6, "0"c)
        End Set
    End Property

    ''' <summary>
    ''' Two digits; "00" is the vendor's main address.
    ''' </summary>
    Public Property VendorAddrNumber() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxVeAddrNo) OrElse _POHeaderRec.PohxVeAddrNo.Trim = "" Then Return "00"
                Return _POHeaderRec.PohxVeAddrNo.Trim.PadLeft(2, "0"c)
            Catch ex As Exception
                Return "00"
            End Try
        End Get
        Set(ByVal value As String)
            _POHeaderRec.PohxVeAddrNo = value.Trim.PadLeft(2, "0"c)
        End Set
    End Property

    Public Property Type() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxType) Then Return ""
                Return _POHeaderRec.PohxType
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            _POHeaderRec.PohxType = value
        End Set
    End Property

    ''' <summary>
    ''' MM/DD/YYYY, or blank while the PO is unpaid.
    ''' </summary>
    Public ReadOnly Property DatePaid() As String
        Get
            Try
                If String.IsNullOrEmpty(_POHeaderRec.PohxNo) Then Return ""
                If isZeroDate(_POHeaderRec.PohxDatePaid) Then Return ""
                Return getMMDDYYYYDateFromDate(_POHeaderRec.PohxDatePaid)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' MM/DD/YYYY from the requisition header, or blank when the PO was never printed or has no
    ''' requisition.
    ''' </summary>
    Public ReadOnly Property DatePrinted() As String
        Get
            Try
                If Not HasReqHeader Then Return ""
                If isZeroDate(_POReqHeader.DatePrinted) Then Return ""
                Return getMMDDYYYYDateFromDate(_POReqHeader.DatePrinted)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property HasReqHeader() As Boolean
        Get
            ' The header is a structure: set to Nothing it keeps its fields empty, never Nothing itself.
            Return Not String.IsNullOrEmpty(_POReqHeader.PrNo)
        End Get
    End Property

    Public ReadOnly Property HeaderReqNumber() As String
        Get
            Try
                If Not HasReqHeader OrElse IsNothing(_POReqHeader.PrNo) Then Return ""
                Return _POReqHeader.PrNo.PadLeft(6, "0"c)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property SubmittedBy() As String
        Get
            Try
                If Not HasReqHeader OrElse IsNothing(_POReqHeader.Requestor) Then Return ""
                Return _POReqHeader.Requestor
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The requisition's ship-to number, four digits ("0000" when there is none).
    ''' </summary>
    Public ReadOnly Property ShipAddress() As String
        Get
            Try
                If Not HasReqHeader Then Return "0000"
                Return _POReqHeader.ShipAddress.ToString.PadLeft(4, "0"c)
            Catch ex As Exception
                Return "0000"
            End Try
        End Get
    End Property

    Public ReadOnly Property AuditInfo() As String
        Get
            Try
                If IsNothing(_POHeaderRec.PohxAuditId) OrElse _POHeaderRec.PohxAuditId.Trim = "" Then
                    Return "Not available"
                End If
                Return CreateAuditInfo(_POHeaderRec.PohxAuditId, _POHeaderRec.PohxAuditDate, _POHeaderRec.PohxAuditTime)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The account lines of the PO, sorted by line number; an empty array when it has none.
    ''' </summary>
    Public ReadOnly Property AccountClassInfo() As PO_DETAIL()
        Get
            If IsNothing(_PODRecord) Then
                Return New PO_DETAIL() {}
            End If
            Return _PODRecord
        End Get
    End Property

    ''' <summary>
    ''' True when the PO exists (05/03), so `Dim PO As New PurchaseOrder : If PO(di, yr, po)` asks
    ''' the server.
    ''' </summary>
    Default Public ReadOnly Property PO(ByVal District As String, ByVal Year As String, ByVal PONumber As String) As Boolean
        Get
            Return POExist(District, Year, PONumber)
        End Get
    End Property

    ''' <summary>
    ''' The change order shown for the PO: the given number, or when it is blank the one on the
    ''' requisition header with the vendor change order after a "/". "N/A" when there is none.
    ''' </summary>
    Public Function DisplayChangeOrder(ByVal ChangeOrderNumber As String) As String
        Dim strChangeOrder As String = ""
        Try
            If Not IsNothing(ChangeOrderNumber) AndAlso ChangeOrderNumber.Trim <> "" Then
                strChangeOrder = ChangeOrderNumber.Trim
            ElseIf HasReqHeader Then
                If _POReqHeader.CoNo.Trim <> "" AndAlso _POReqHeader.CoNo <> "00" Then
                    strChangeOrder = _POReqHeader.CoNo
                End If
                If strChangeOrder <> "" AndAlso _POReqHeader.VeCoNo.Trim <> "" AndAlso _POReqHeader.VeCoNo.Trim <> "00" AndAlso _POReqHeader.VeCoNo.Trim <> "000" Then
                    If _POReqHeader.VeCoNo.Length = 3 Then
                        strChangeOrder = strChangeOrder & "/" & Mid(_POReqHeader.VeCoNo, 2, 2)
                    Else
                        strChangeOrder = strChangeOrder & "/" & _POReqHeader.VeCoNo.Trim
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        If strChangeOrder.Trim = "" OrElse strChangeOrder = "00" Then
            strChangeOrder = "N/A"
        End If
        Return strChangeOrder
    End Function
#End Region

#Region "Server calls"
    ''' <summary>
    ''' Reads the PO (05/03). Returns Nothing on success, otherwise an array whose first element is
    ''' the error text.
    ''' </summary>
    Protected Friend Function PurchaseOrderRecord(ByVal District As String, ByVal Year As String, ByVal PONumber As String) As String()
        _OriginalCallDist = District
        _OriginalCallYear = Year
        _POHeaderRec = New PO_HEADER("Initialize")
        _PODRecord = Nothing
        _POReqHeader = Nothing

        Dim strCommand As String = BuildKey(74, District, Year, PONumber)
        _ServerError = ""
        SendToServer(1, "05", "03", "Y", strCommand)

        If _ServerError <> "" Then
            Return New String() {_ServerError}
        End If
        If IsNothing(_POHeaderRec.PohxNo) OrElse _POHeaderRec.PohxNo.Trim = "" Then
            Return New String() {"Purchase Order " & PONumber & " not found."}
        End If

        ' Lines in line-number order, as the grid numbers them.
        If Not IsNothing(_PODRecord) Then
            Array.Sort(_PODRecord, CType(New PODLineNoComparer, Collections.Generic.IComparer(Of PO_DETAIL)))
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Whether the PO number is taken in the district and year: the PO reads (05/03).
    ''' </summary>
    Public Function POExist(ByVal District As String, ByVal Year As String, ByVal PONumber As String) As Boolean
        Return IsNothing(PurchaseOrderRecord(District, Year, PONumber))
    End Function

    ''' <summary>
    ''' Adds this PO with the given account lines (04/09 "A"). With AutoNumber the server gives the
    ''' number; PONumber then reads the assigned one.
    ''' </summary>
    Protected Friend Sub AddPurchaseOrder(ByVal District As String, ByVal Year As String, ByVal PONumber As String, ByVal AutoNumber As Boolean, ByVal Lines() As PO_DETAIL)
        AddSuccessful = False
        _POHeaderRec.PohxDist = District
        _POHeaderRec.PohxYear = Year
        If AutoNumber Then
            _POHeaderRec.PohxNo = "000000"
        Else
            _POHeaderRec.PohxNo = PONumber.Trim.PadLeft(6, "0"c)
        End If
        If IsNothing(_POHeaderRec.PohxReqNo) OrElse _POHeaderRec.PohxReqNo.Trim = "" Then
            _POHeaderRec.PohxReqNo = "000000"
        End If
        _POHeaderRec.PohxDatePaid = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        _POHeaderRec.PohxDateEnt = Now
        _PODRecord = Lines
        If Not IsNothing(_PODRecord) Then
            For i As Integer = 0 To UBound(_PODRecord)
                _PODRecord(i).PodxAtLine = (i + 1).ToString.PadLeft(4, "0"c)
            Next
            _POHeaderRec.PohxAtiMax = UBound(_PODRecord) + 1
        Else
            _POHeaderRec.PohxAtiMax = 0
        End If

        Dim holdCmd As New System.Text.StringBuilder
        holdCmd.Append(BuildMaintainKey("A", _POHeaderRec.PohxNo, AutoNumber, ""))
        AppendHeader(holdCmd)
        If Not IsNothing(_PODRecord) Then
            For i As Integer = 0 To UBound(_PODRecord)
                AppendDetail(holdCmd, _PODRecord(i))
            Next
        End If

        If Maintain(holdCmd.ToString) Then
            If _ReturnedPONumber.Trim <> "" Then
                _POHeaderRec.PohxNo = _ReturnedPONumber
            End If
            AddSuccessful = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the changed header fields (04/09 "C").
    ''' </summary>
    Protected Friend Sub UpdatePurchaseOrder()
        UpdateSuccessful = False
        Dim holdCmd As New System.Text.StringBuilder
        holdCmd.Append(BuildMaintainKey("C", PONumber, False, ""))
        AppendHeader(holdCmd)
        UpdateSuccessful = Maintain(holdCmd.ToString)
    End Sub

    ''' <summary>
    ''' Deletes the PO and its lines (04/09 "D").
    ''' </summary>
    Protected Friend Sub DeletePurchaseOrder()
        DeleteSuccessful = False
        DeleteSuccessful = Maintain(BuildMaintainKey("D", PONumber, False, ""))
    End Sub

    ''' <summary>
    ''' Deletes the account line at this index of AccountClassInfo (04/09 "X").
    ''' </summary>
    Protected Friend Function DeleteAccount(ByVal AccountIndex As Integer) As Boolean
        Dim Line As String
        Try
            Line = AccountClassInfo(AccountIndex).PodxAtLine
        Catch ex As Exception
            Return False
        End Try
        Return Maintain(BuildMaintainKey("X", PONumber, False, Line))
    End Function

    ''' <summary>
    ''' Adds one account line to the stored PO (04/09 "L").
    ''' </summary>
    Protected Friend Sub AddAccount(ByVal Account As String, ByVal Amount As Double)
        UpdateAccountSuccessful = False
        Dim Line As New PO_DETAIL("Initialize")
        Line.PodxAtLine = "0000"
        Line.PodxAtAcctclass = Account
        Line.PodxAtAmt = Amount
        Line.PodxAtStat = ""
        Dim holdCmd As New System.Text.StringBuilder
        holdCmd.Append(BuildMaintainKey("L", PONumber, False, ""))
        AppendDetail(holdCmd, Line)
        UpdateAccountSuccessful = Maintain(holdCmd.ToString)
    End Sub

    ''' <summary>
    ''' Changes the account, amount and pay status of the line at this index of AccountClassInfo
    ''' (04/09 "M").
    ''' </summary>
    Protected Friend Sub ChangeAccount(ByVal AccountIndex As Integer, ByVal Account As String, ByVal Amount As Double, ByVal Status As String)
        UpdateAccountSuccessful = False
        Dim Line As PO_DETAIL
        Try
            Line = AccountClassInfo(AccountIndex)
        Catch ex As Exception
            Return
        End Try
        Line.PodxAtAcctclass = Account
        Line.PodxAtAmt = Amount
        Line.PodxAtStat = Status
        Dim holdCmd As New System.Text.StringBuilder
        holdCmd.Append(BuildMaintainKey("M", PONumber, False, Line.PodxAtLine))
        AppendDetail(holdCmd, Line)
        UpdateAccountSuccessful = Maintain(holdCmd.ToString)
    End Sub

    ''' <summary>
    ''' The text of the last server error, blank when the last call succeeded.
    ''' </summary>
    Public ReadOnly Property ServerError() As String
        Get
            Return _ServerError
        End Get
    End Property

    Private Function Maintain(ByVal strCommand As String) As Boolean
        _ServerError = ""
        _ReturnedPONumber = ""
        _booCallSuccessful = False
        SendToServer(3, "04", "09", "Y", strCommand)
        Return _booCallSuccessful AndAlso _ServerError = ""
    End Function

    ''' <summary>
    ''' District in 1-2, year in 3-4, no requisition (zeros) in 5-14 and the PO zero-filled to 10
    ''' in 15-24, padded to Length.
    ''' </summary>
    Private Function BuildKey(ByVal Length As Integer, ByVal District As String, ByVal Year As String, ByVal PONumber As String) As String
        Dim strKey As String = ""
        Try
            strKey = strKey.PadRight(Length, " "c)
            Mid(strKey, 1, 2) = District.Trim.PadLeft(2, "0"c)
            Mid(strKey, 3, 2) = Year.Trim.PadLeft(2, "0"c)
            Mid(strKey, 5, 10) = "0000000000"
            Mid(strKey, 15, 10) = PONumber.Trim.PadLeft(10, "0"c)
        Catch ex As Exception
        End Try
        Return strKey
    End Function

    Private Function BuildMaintainKey(ByVal Action As String, ByVal PONumber As String, ByVal AutoNumber As Boolean, ByVal AccountLine As String) As String
        Dim strKey As String = ""
        Try
            strKey = strKey.PadRight(20, " "c)
            Mid(strKey, 1, 1) = Action
            Mid(strKey, 2, 2) = District
            Mid(strKey, 4, 2) = Year
            Mid(strKey, 6, 6) = PONumber.Trim.PadLeft(6, "0"c)
            If AutoNumber Then Mid(strKey, 12, 1) = "Y"
            If AccountLine.Trim <> "" Then Mid(strKey, 13, 4) = AccountLine.Trim.PadLeft(4, "0"c)
        Catch ex As Exception
        End Try
        Return strKey
    End Function

    Private Sub AppendHeader(ByVal holdCmd As System.Text.StringBuilder)
        _MySocket = EntryPoint._MySocketProxy
        Dim lngSize As Integer = PO_HEADER.GetSize(_MySocket.ServerDataType)
        holdCmd.Append("POH ")
        holdCmd.Append(lngSize.ToString.PadLeft(4, "0"c))
        holdCmd.Append(_POHeaderRec.AsString(_MySocket.ServerDataType))
    End Sub

    Private Sub AppendDetail(ByVal holdCmd As System.Text.StringBuilder, ByVal Line As PO_DETAIL)
        _MySocket = EntryPoint._MySocketProxy
        Dim lngSize As Integer = PO_DETAIL.GetSize(_MySocket.ServerDataType)
        holdCmd.Append("POD ")
        holdCmd.Append(lngSize.ToString.PadLeft(4, "0"c))
        holdCmd.Append(Line.AsString(_MySocket.ServerDataType))
    End Sub

    Private Sub SendToServer(ByVal RecordCall As Integer, ByVal Command As String, ByVal CommandOption As String, ByVal Flag As String, ByVal strCommand As String)
        ' Waits for any earlier request to finish, pumping messages so its callback can run.
        Do While modGlobal._IsProcessing
            Application.DoEvents()
        Loop
        modGlobal._IsProcessing = True

        _MySocket = EntryPoint._MySocketProxy
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _intRecordCall = RecordCall
        _MySocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim cmdInfo As New TELTANORDataStructures.ServerCommandInfo(_MySocket.TaskInfo, Command, CommandOption, "00", Flag, strCommand)
        With _MySocket
            .CommandInfo = cmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        ' Blocks until the final reply or a timeout clears the flag.
        Do While modGlobal._IsProcessing
            Application.DoEvents()
        Loop
    End Sub
#End Region

#Region "Replies"
    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        ' 05/03 answers the read, 04/09 the maintenance.
        If Not ((MH.strCmd = "05" AndAlso MH.strOption = "03") OrElse (MH.strCmd = "04" AndAlso MH.strOption = "09")) Then Exit Sub

        Select Case MH.strStatus
            Case "01"
                modGlobal._IsProcessing = True
                If MH.strOption = "03" Then
                    _POHeaderRec = New PO_HEADER("Initialize")
                    _PODRecord = Nothing
                    _POReqHeader = Nothing
                    _intPODRecord = 0
                End If
            Case "02"
                modGlobal._IsProcessing = True
                Select Case MH.strOption
                    Case "03"
                        ReadSegments(strInfo, CInt(MH.strRec_Size))
                    Case "09"
                        _ReturnedPONumber = Mid(strInfo, 1, 6)
                        _booCallSuccessful = True
                End Select
            Case "03"
                If MH.strOption = "09" Then _booCallSuccessful = True
                remDatabaseEventHandles()
                modGlobal._IsProcessing = False
            Case "04"
                _ServerError = strInfo.Trim
                If _ServerError = "" Then _ServerError = "Server error."
                remDatabaseEventHandles()
                modGlobal._IsProcessing = False
            Case Else
                _ServerError = "Unknown error ocurred.."
                remDatabaseEventHandles()
                modGlobal._IsProcessing = False
        End Select
    End Sub

    ''' <summary>
    ''' Walks the tagged segments of a 05/03 reply (tag 4, length 4, data); other tags are the
    ''' requisition's and are skipped.
    ''' </summary>
    Private Sub ReadSegments(ByVal strInfo As String, ByVal lngSize As Integer)
        Try
            Dim R As Integer = 1
            If lngSize <= 0 Then lngSize = strInfo.Length
            Do Until R >= lngSize
                Dim strTag As String = Mid(strInfo, R, 4).Trim
                Dim L As Integer = CType(Mid(strInfo, R + 4, 4), Integer)
                Dim S As String = Mid(strInfo, R + 8, L)
                Select Case strTag
                    Case "POH"
                        _POHeaderRec = New PO_HEADER("Initialize")
                        _POHeaderRec = _POHeaderRec.FromString(S, _MySocket.ServerDataType)
                    Case "POD"
                        ReDim Preserve _PODRecord(_intPODRecord)
                        _PODRecord(_intPODRecord) = New PO_DETAIL("Initialize")
                        _PODRecord(_intPODRecord) = _PODRecord(_intPODRecord).FromString(S, _MySocket.ServerDataType)
                        _intPODRecord += 1
                    Case "MD"
                        _POReqHeader = New PO_REQ_HEADER("Initialize")
                        _POReqHeader = _POReqHeader.FromString(S, _MySocket.ServerDataType)
                End Select
                R = R + 8 + L
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleTimeout(ByVal sender As Object)
        remDatabaseEventHandles()
        _ServerError = "Server timed out"
        modGlobal._IsProcessing = False
        Try
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub remDatabaseEventHandles()
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
