Option Strict Off
Option Explicit On

Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Partial Public Class Requisition
    Implements System.ICloneable

#Region "Requisition Add Functions"

    ''' <summary>
    ''' Asks the server whether the user may add a requisition in the user's district and year
    ''' (05/06/01, the first step of the add). The criteria follow the layout of the update check:
    ''' district 1-2, year 3-4, PR# 5-10 and PO# 11-16 (zeros, the numbers are checked on their
    ''' own), user site 17-20 and "Y" at 21 for a draft. Status 03 allows the add; a 04 reply keeps
    ''' the refusal text in CheckAddError.
    ''' </summary>
    ''' <param name="AsDraft">The requisition may be added as a draft.</param>
    ''' <param name="booShowStatus">False suppresses the server status display for this request.</param>
    Protected Friend Function CanAddRequisition(ByVal AsDraft As Boolean, Optional ByVal booShowStatus As Boolean = True) As Boolean
        Dim holdRec As String = ""

        _CanDoAdd = False
        _CheckAddError = ""

        Try
            holdRec = holdRec.PadRight(70, " "c)
            Mid(holdRec, 1, 2) = TELTANORClass.UserDiNo.PadLeft(2, "0"c)
            Mid(holdRec, 3, 2) = TELTANORClass.UserYear.PadLeft(2, "0"c)
            Mid(holdRec, 5, 6) = "000000"
            Mid(holdRec, 11, 6) = "000000"
            Mid(holdRec, 17, 4) = TELTANORClass.UserSite
            If AsDraft Then
                Mid(holdRec, 21, 1) = "Y"
            End If
        Catch ex As Exception

        End Try

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        _IsProcessing = True
        _MySocket = EntryPoint._MySocketProxy

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = Not booShowStatus
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Marks the reply as the add check (1), before the add data (2) and the commit (3).
        _intRecordCall = 1

        Dim tmpCmdInfo As New ServerCommandInfo(_MySocket.TaskInfo, "05", "06", "01", "Y", holdRec)
        With _MySocket
            .CommandInfo = tmpCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        Return _CanDoAdd
    End Function

    ''' <summary>
    ''' Sets up the records of a blank requisition in the user's district and year, the way a copy
    ''' leaves them: remote entry users keep the accounts as one blank encumbrance line, the others
    ''' get a purchase order header and one blank PO account line. The requisition starts with one
    ''' blank item, line 0001. Always returns an empty string.
    ''' </summary>
    Protected Friend Function CreateANewRequisition() As String
        Dim strDist As String = TELTANORClass.UserDiNo.PadLeft(2, "0"c)
        Dim strYear As String = TELTANORClass.UserYear.PadLeft(2, "0"c)

        _OriginalCallDist = strDist
        _OriginalCallYear = strYear
        _booWarningGiven = False
        _MustHaveAccounts = True
        _IsADraft = False
        _booAddedItemNotCommited = Nothing

        _POReqHeader = New PO_REQ_HEADER("Initialize")
        With _POReqHeader
            .RefDist = strDist
            .PoRefDist = strDist
            .PrRefYear = strYear
            .PoRefYear = strYear
            .YrNo = strYear
            .PrNo = "000000"
            .PoNo = "000000"
            .SoNo = "000000"
            .WarehouseNo = "00"
            .CoNo = "00"
            .VeCoNo = "000"
            .PrintCount = "00"
            .DateAdded = TELTANORDateTimePicker2.ZERO_DATE
            .DateChged = TELTANORDateTimePicker2.ZERO_DATE
            .DatePrinted = TELTANORDateTimePicker2.ZERO_DATE
            .OrigPrintDate = TELTANORDateTimePicker2.ZERO_DATE
            .RequiredDeliveryDate = TELTANORDateTimePicker2.ZERO_DATE
            .RemoteDate = GetDefaultDate()
            .RemoteVeNo = "000000"
            .RemoteVeAddrNo = "00"
            .FinApprovedFlag = "Y"
            .ReleasedFlag = "N"
            If _USERSEC_GUIPURCH.RemoteEntryUser Then
                .Status = "R"
            Else
                .Status = ""
            End If
        End With
        Site = TELTANORClass.UserSite

        _GLPLRecord = New PO_REQ_ADDTL("Initialize")
        With _GLPLRecord
            .GlplNo = "000000"
            .GlplRefYear = strYear
            .GlplMiscDate = TELTANORDateTimePicker2.ZERO_DATE
        End With

        _ReqMessRecord = Nothing
        _MiscRecord.MiscProg = ""
        _MiscRecord.MiscRoom = ""
        _MiscRecord.RFU = ""

        _RQERecord = Nothing
        _PODRecord = Nothing
        _POHeaderRec = Nothing
        If _USERSEC_GUIPURCH.RemoteEntryUser Then
            Dim tmpRQE As New D_REQ_ENC("Initialize")
            With tmpRQE
                .RqeDist = strDist
                .RqeYear = strYear
                .RqeNo = "000000"
                .RqeDiNo = strDist
                .RqeYrNo = strYear
                .RqeDate = TELTANORDateTimePicker2.ZERO_DATE
                .RqeAcctclass = ""
                .RqeDesc = ""
                .RqeAmount = 0
                .RqeRqFlag = "A"
                .RqeSeqNo = 1
            End With
            ReDim _RQERecord(0)
            _RQERecord(0) = tmpRQE
        Else
            Dim NewPH As New PO_HEADER("Initialize")
            With NewPH
                .PohxDist = strDist
                .PohxYear = strYear
                .PohxNo = "000000"
                .PohxDateEnt = Now
                .PohxDatePaid = TELTANORDateTimePicker2.ZERO_DATE
                .PohxDate = GetDefaultDate()
                .PohxVeNo = "000000"
                .PohxVeAddrNo = "00"
                ' The same approval rules as a copied requisition's purchase order header.
                If _USERSEC_PXENCM.PresetApprovalFlag.Trim <> "" Then
                    .PohxApprovedFlag = _USERSEC_PXENCM.PresetApprovalFlag
                ElseIf _USERSEC_GUIPURCH.ForcePOApproval Then
                    .PohxApprovedFlag = "Y"
                Else
                    .PohxApprovedFlag = "N"
                End If
                If _USERSEC_GUIPURCH.ForcePOApprovalToNo Then
                    .PohxApprovedFlag = "N"
                End If
                .PohxDesc = ""
                .PohxReqNo = "000000"
                .PohxType = ""
            End With
            _POHeaderRec = NewPH

            Dim NewACC As New PO_DETAIL("Initialize")
            With NewACC
                .PodxAtLine = "0001"
                .PodxAtAcctclass = ""
                .PodxAtAmt = 0
                .PodxAtStat = ""
            End With
            ReDim _PODRecord(0)
            _PODRecord(0) = NewACC
        End If
        _OriginalRQERecord = Nothing
        _OriginalPODRecord = Nothing

        ' One requisition-level split line and one placeholder item account line, as a loaded
        ' requisition without them gets in RequisitionRecord.
        Dim objXDXP As New PO_REQ_ACCT("Initialize")
        With objXDXP
            .RefDist = strDist
            .RefYear = strYear
            .PrNo = "000000"
            .LineNo = "0000"
            .AcctLine = "0001"
            .Percent = 0
            .Amount = 0
            .Tax = 0
        End With
        ReDim _XDXPRecord(0)
        _XDXPRecord(0) = objXDXP

        Dim objXDX As PO_REQ_ACCT = objXDXP
        objXDX.LineNo = "0001"
        ReDim _XDXRecord(0)
        _XDXRecord(0) = objXDX

        _DLXRecord = Nothing
        _IDXRecord = Nothing
        ' The tables get their columns here when no requisition was loaded into this object.
        Try
            With _dtDescription
                .Clear()
                .Columns.Add("Line", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
                .Columns.Add("Sequence", Type.GetType("System.String"))
            End With
        Catch ex As Exception
        End Try
        Try
            With _dtXDXRecord
                .Clear()
                .Columns.Add("Line", Type.GetType("System.String"))
                .Columns.Add("AcctLine", Type.GetType("System.String"))
                .Columns.Add("Percent", Type.GetType("System.String"))
                .Columns.Add("Amount", Type.GetType("System.String"))
            End With
        Catch ex As Exception
        End Try

        AddNewItem(True)
        _intOriginalItemCount = 1

        Call BuildAccountClassInfo()

        Return ""
    End Function

    ''' <summary>
    ''' Adds the requisition in three steps, like UpdateRequisition updates one: the add check
    ''' (05/06/01), the records in batches of at most 7000 characters (05/06/02) and the commit
    ''' (05/06/03), whose reply sets AddSuccessful, AddedRQNumber and AddedPONumber. Auto-numbered
    ''' numbers go out as zeros for the server to assign. Returns "" if a batch fails and Nothing
    ''' otherwise.
    ''' </summary>
    Protected Friend Function AddRequisition(ByVal AsDraft As Boolean) As String
        _AddSuccesful = False
        AddedRQNumber = ""
        AddedPONumber = ""
        Dim strReturn As String = Nothing
        _MySocket = _MySocketProxy

        If AddAutoNumberedReq Then ReqNumber = "000000"
        If AddAutoNumberedPO Then PONumber = "000000"

        If Not CanAddRequisition(AsDraft) Then
            MsgBox("This requisition is not able to be added." & vbNewLine & "(" & CheckAddError & ")", MsgBoxStyle.OkOnly, "Add Requisition")
            Return strReturn
        End If

        If Not IsNothing(_RQERecord) Then
            For intCntr As Integer = 0 To UBound(_RQERecord)
                _RQERecord(intCntr).RqeDate = RemoteDate
            Next
        End If

        ' A draft, or a requisition that needs no accounts, whose first account (of its RQE
        ' lines, or of its PO lines, which hold a purchasing user's accounts) is blank goes
        ' without account lines.
        Dim DoNotAddAccounts As Boolean = False
        If AsDraft OrElse Not MustHaveAccounts Then
            If (IsNothing(_RQERecord) OrElse _RQERecord(0).RqeAcctclass.Trim = "") AndAlso (IsNothing(_PODRecord) OrElse _PODRecord(0).PodxAtAcctclass.Trim = "") Then
                DoNotAddAccounts = True
            End If
        End If

        ComputeAccountTotals()

        Dim strSegments As New List(Of String)
        Dim strType As String = _MySocket.ServerDataType

        strSegments.Add(AddSegment("MD", PO_REQ_HEADER.GetSize(strType), _POReqHeader.AsString(strType)))
        If Not IsNothing(_GLPLRecord.GlplNo) Then
            strSegments.Add(AddSegment("GLPL", PO_REQ_ADDTL.GetSize(strType), _GLPLRecord.AsString(strType)))
        End If

        ' As on update, one blank message record goes when no message has a MsgId.
        Dim booMessageAdded As Boolean = False
        If Not IsNothing(_ReqMessRecord) Then
            For intCntr As Integer = 0 To UBound(_ReqMessRecord)
                If _ReqMessRecord(intCntr).MsgId.Trim <> "" Then
                    booMessageAdded = True
                    strSegments.Add(AddSegment("GD", PO_REQ_MSG.GetSize(strType), _ReqMessRecord(intCntr).AsString(strType)))
                End If
            Next
        End If
        If Not booMessageAdded Then
            Dim tmpPOReqMsg As New PO_REQ_MSG("Initialize")
            tmpPOReqMsg.RefDist = District
            tmpPOReqMsg.RefYear = Year
            tmpPOReqMsg.PrNo = ReqNumber
            tmpPOReqMsg.LineNo = "0000"
            tmpPOReqMsg.Tag = " "
            tmpPOReqMsg.Kind = " "
            tmpPOReqMsg.SeqNo = "00"
            tmpPOReqMsg.MsgId = ""
            strSegments.Add(AddSegment("GD", PO_REQ_MSG.GetSize(strType), tmpPOReqMsg.AsString(strType)))
        End If

        strSegments.Add(AddSegment("MISC", 128, MiscRecAsString))

        If Not IsNothing(_RQERecord) AndAlso Not DoNotAddAccounts Then
            For intCntr As Integer = 0 To UBound(_RQERecord)
                strSegments.Add(AddSegment("RQE", D_REQ_ENC.GetSize(strType), _RQERecord(intCntr).AsString(strType)))
            Next
        End If

        If Not IsNothing(_POHeaderRec.PohxNo) Then
            If IsNothing(_PODRecord) Then
                _POHeaderRec.PohxAtiMax = 0
            Else
                _POHeaderRec.PohxAtiMax = UBound(_PODRecord) + 1
            End If
            strSegments.Add(AddSegment("POH", PO_HEADER.GetSize(strType), _POHeaderRec.AsString(strType)))
        End If

        If Not IsNothing(_PODRecord) Then
            For intCntr As Integer = 0 To UBound(_PODRecord)
                strSegments.Add(AddSegment("POD", PO_DETAIL.GetSize(strType), _PODRecord(intCntr).AsString(strType)))
            Next
        End If

        If Not DoNotAddAccounts Then
            If Not IsNothing(_XDXPRecord) Then
                For intCntr As Integer = 0 To UBound(_XDXPRecord)
                    If CInt(_XDXPRecord(intCntr).LineNo) = 0 Then
                        strSegments.Add(AddSegment("XDXP", PO_REQ_ACCT.GetSize(strType), _XDXPRecord(intCntr).AsString(strType)))
                    End If
                Next
            End If
            If Not IsNothing(_XDXRecord) Then
                For intCntr As Integer = 0 To UBound(_XDXRecord)
                    If CInt(_XDXRecord(intCntr).LineNo) <> 0 Then
                        strSegments.Add(AddSegment("XDX", PO_REQ_ACCT.GetSize(strType), _XDXRecord(intCntr).AsString(strType)))
                    End If
                Next
            End If
        End If

        If Not IsNothing(_DLXRecord) Then
            For intCntr As Integer = 0 To UBound(_DLXRecord)
                Try
                    If Not IsNumeric(_DLXRecord(intCntr).SkNo) Then _DLXRecord(intCntr).SkNo = "000000"
                Catch ex As Exception
                End Try
                strSegments.Add(AddSegment("DLX", PO_REQ_ITEM.GetSize(strType), _DLXRecord(intCntr).AsString(strType)))
            Next
        End If

        If Not IsNothing(_IDXRecord) Then
            For intCntr As Integer = 0 To UBound(_IDXRecord)
                strSegments.Add(AddSegment("IDX", PO_REQ_DESC.GetSize(strType), _IDXRecord(intCntr).AsString(strType)))
            Next
        End If

        ' The segments go in batches of at most 7000 characters; a failed batch stops the add
        ' before the commit.
        Dim strlist As New System.Text.StringBuilder
        For Each strSegment As String In strSegments
            If strlist.Length > 0 AndAlso strlist.Length + strSegment.Length > 7000 Then
                Call SendRecordToAdd(strlist.ToString)
                If _ErrorSettingUpRecs Then Return ""
                strlist = New System.Text.StringBuilder
            End If
            strlist.Append(strSegment)
        Next
        If strlist.ToString.Trim <> "" Then Call SendRecordToAdd(strlist.ToString)

        If _ErrorSettingUpRecs Then
            Return ""
        End If

        Call CommitRecordToAdd()

        Return strReturn
    End Function

    ''' <summary>
    ''' One batch segment: the tag padded to 4 characters, the size as 4 digits, then the record.
    ''' </summary>
    Private Function AddSegment(ByVal strTag As String, ByVal intSize As Integer, ByVal strRecord As String) As String
        Return strTag.PadRight(4, " "c) & intSize.ToString.PadLeft(4, "0"c) & strRecord
    End Function

#End Region

#Region "Budget Balances"

    ''' <summary>
    ''' Gets the budget balance of each account class from the server (05/05). The criteria are
    ''' district 1-2, year 3-4, the account count in 5-8 and then the account classes, 46
    ''' characters each. The reply keeps the order of the accounts passed in; Nothing when no
    ''' balance came back.
    ''' </summary>
    Protected Friend Function GetBudgetBalance(ByVal strAccounts() As String) As BudgetBalLayout()
        _AccountBalances = Nothing
        If IsNothing(strAccounts) Then Return Nothing

        Dim strCriteria As New System.Text.StringBuilder
        strCriteria.Append(District.PadLeft(2, "0"c))
        strCriteria.Append(Year.PadLeft(2, "0"c))
        strCriteria.Append((UBound(strAccounts) + 1).ToString.PadLeft(4, "0"c))
        For Each strAccount As String In strAccounts
            If IsNothing(strAccount) Then strAccount = ""
            strCriteria.Append(strAccount.PadRight(46, " "c).Substring(0, 46))
        Next

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        _IsProcessing = True
        _MySocket = EntryPoint._MySocketProxy

        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _MySocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        Dim tmpCmdInfo As New ServerCommandInfo(_MySocket.TaskInfo, "05", "05", "00", "Y", strCriteria.ToString)
        With _MySocket
            .CommandInfo = tmpCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        Do While _IsProcessing = True
            Application.DoEvents()
        Loop

        Return _AccountBalances
    End Function

    ''' <summary>
    ''' Checks the budget of every account against what this requisition adds to it: the account
    ''' amount less what the account held when the requisition was loaded. Without budget checking
    ''' (PostMode None) everything passes. Soft posting warns once per requisition and passes; hard
    ''' posting refuses unless the override password was given.
    ''' </summary>
    Protected Friend Function CheckAccountBalancesOK(ByVal booOverride As Boolean) As Boolean
        If _PostMode = BudgetCheckMode.None Then Return True
        If IsNothing(_holdAccounts) Then Return True

        Dim strAccounts() As String = Nothing
        Dim decNeeded() As Decimal = Nothing
        Dim intCount As Integer = -1

        For intX As Integer = 0 To UBound(_holdAccounts)
            Dim strAccount As String = _holdAccounts(intX).AccountClass
            If IsNothing(strAccount) OrElse strAccount.Trim = "" Then Continue For

            Dim decAmount As Decimal = 0
            Try
                decAmount = CDec(_holdAccounts(intX).Amount)
            Catch ex As Exception
            End Try

            Dim decIncrease As Decimal = decAmount - OriginalAccountAmount(strAccount)
            If decIncrease > 0 Then
                intCount += 1
                ReDim Preserve strAccounts(intCount)
                ReDim Preserve decNeeded(intCount)
                strAccounts(intCount) = strAccount
                decNeeded(intCount) = decIncrease
            End If
        Next

        If intCount < 0 Then Return True

        Dim BudBal() As BudgetBalLayout = GetBudgetBalance(strAccounts)
        Dim Account As New TELTANORAccountClassEditingControl
        SetUpAccountLookup(Account, False)
        Dim strShort As String = ""

        For intX As Integer = 0 To intCount
            Dim booFound As Boolean = False
            Dim decBalance As Decimal = 0
            Try
                booFound = BudBal(intX).BudgetFound
                decBalance = CDec(BudBal(intX).BudgetAmt)
            Catch ex As Exception
            End Try

            If Not booFound OrElse decBalance < decNeeded(intX) Then
                Account.ClipText = strAccounts(intX)
                strShort = strShort & vbNewLine & Account.FormattedText & "  needs " & decNeeded(intX).ToString("#,##0.00")
                If booFound Then
                    strShort = strShort & ", balance " & decBalance.ToString("#,##0.00")
                Else
                    strShort = strShort & ", no budget found"
                End If
            End If
        Next

        If strShort = "" Then Return True

        If _PostMode = BudgetCheckMode.PostSoft Then
            If Not _booWarningGiven Then
                MsgBox("Warning: these accounts do not have a sufficient budget balance:" & strShort, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Requisition Entry")
                _booWarningGiven = True
            End If
            Return True
        End If

        If booOverride Then Return True

        MsgBox("These accounts do not have a sufficient budget balance:" & strShort & vbNewLine & vbNewLine & "The requisition cannot be saved.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Requisition Entry")
        Return False
    End Function

    ''' <summary>
    ''' What the account held when the requisition was loaded, from the encumbrance lines that are
    ''' not flagged "D" and the PO account lines. Zero for an account the requisition did not have,
    ''' and for every account of a requisition not added yet (number 000000: a new one or a copy).
    ''' </summary>
    Private Function OriginalAccountAmount(ByVal strAccount As String) As Decimal
        Dim decAmount As Decimal = 0
        If Val(_POReqHeader.PrNo) = 0 Then Return 0

        If Not IsNothing(_OriginalRQERecord) Then
            For Each tmpRQE As D_REQ_ENC In _OriginalRQERecord
                If tmpRQE.RqeRqFlag.Trim <> "D" AndAlso tmpRQE.RqeAcctclass.Trim = strAccount.Trim Then
                    decAmount += CDec(tmpRQE.RqeAmount)
                End If
            Next
        End If

        If Not IsNothing(_OriginalPODRecord) Then
            For Each tmpPOD As PO_DETAIL In _OriginalPODRecord
                If tmpPOD.PodxAtAcctclass.Trim = strAccount.Trim Then
                    decAmount += CDec(tmpPOD.PodxAtAmt)
                End If
            Next
        End If

        Return decAmount
    End Function

#End Region

#Region "Item Functions"

    ''' <summary>
    ''' The state of one item as the item screens see it.
    ''' </summary>
    Public Structure ItemLayout
        ''' <summary>
        ''' True for an item added by AddNewItem and not committed yet: the line that Cancel Item
        ''' (DeleteItem) may still drop.
        ''' </summary>
        Dim LineCanceled As Boolean
    End Structure

    Public ReadOnly Property Item(ByVal intItemPointer As Integer) As ItemLayout
        Get
            Dim holdItem As ItemLayout
            holdItem.LineCanceled = AddedItemNotCommited(intItemPointer)
            Return holdItem
        End Get
    End Property

    ''' <summary>
    ''' An added item that is not committed is left out of the item lists (the preview).
    ''' </summary>
    Public ReadOnly Property ItemSkipped(ByVal intItemPointer As Integer) As Boolean
        Get
            Return AddedItemNotCommited(intItemPointer)
        End Get
    End Property

    ''' <summary>
    ''' An added item that is not committed counts as deleted until it is committed: the change
    ''' order item grids leave it out beside the items with status "D".
    ''' </summary>
    Public ReadOnly Property ItemDeleted(ByVal intItemPointer As Integer) As Boolean
        Get
            Return AddedItemNotCommited(intItemPointer)
        End Get
    End Property

    Public ReadOnly Property Deleted(ByVal intItemPointer As Integer) As Boolean
        Get
            Return AddedItemNotCommited(intItemPointer)
        End Get
    End Property

    ''' <summary>
    ''' The item is new and not validated by a commit, so closing without saving drops it.
    ''' </summary>
    Public ReadOnly Property ItemINV(ByVal intItemPointer As Integer) As Boolean
        Get
            Return AddedItemNotCommited(intItemPointer)
        End Get
    End Property

    ''' <summary>
    ''' Appends a blank item with the next line number: printed ("Y"), no split ("N" reads as CP),
    ''' not taxed, no stock number. Unless booCommitted is set, the item is flagged as added and
    ''' not committed until the item screen commits it.
    ''' </summary>
    Protected Friend Function AddNewItem(ByVal booCommitted As Boolean) As String
        Dim intNewItem As Integer = ItemCount
        Dim intLastLine As Integer = 0

        If Not IsNothing(_DLXRecord) Then
            For intX As Integer = 0 To UBound(_DLXRecord)
                Try
                    If CInt(_DLXRecord(intX).LineNo) > intLastLine Then intLastLine = CInt(_DLXRecord(intX).LineNo)
                Catch ex As Exception
                End Try
            Next
        End If
        Dim strLine As String = (intLastLine + 1).ToString.PadLeft(4, "0"c)

        Dim NewIT As New PO_REQ_ITEM("Initialize")
        With NewIT
            .RefYear = _POReqHeader.PrRefYear
            .LineNo = strLine
            .ItemNo = strLine
            .Kind = "Y"
            .Status = ""
            .AcctSplit = "N"
            .SubjTax = "N"
            .DiscountFlag = ""
            .DiscountPct = 0
            .DiscountAmt = 0
            .Quantity = 0
            .Price = 0
            .UnitIssue = ""
            .SkNo = "000000"
            .Asset = "N"
        End With
        ReDim Preserve _DLXRecord(intNewItem)
        _DLXRecord(intNewItem) = NewIT

        ReDim Preserve _booAddedItemNotCommited(intNewItem)
        If booCommitted Then
            _booAddedItemNotCommited(intNewItem) = "N"
        Else
            _booAddedItemNotCommited(intNewItem) = "Y"
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Removes the item with its description and account lines, then recomputes the account
    ''' totals. Used for an added item that is not committed, which is always the last one, so the
    ''' other items keep their positions and line numbers.
    ''' </summary>
    Protected Friend Function DeleteItem(ByVal intItemPointer As Integer) As String
        Dim strLineNo As String = CInt(_DLXRecord(intItemPointer).LineNo).ToString.PadLeft(4, "0"c)

        RemoveAt(_DLXRecord, intItemPointer)
        If _DLXRecord.Length = 0 Then _DLXRecord = Nothing
        If Not IsNothing(_booAddedItemNotCommited) AndAlso intItemPointer <= UBound(_booAddedItemNotCommited) Then
            RemoveAt(_booAddedItemNotCommited, intItemPointer)
        End If

        RemoveItemDescription(strLineNo)

        Dim NewAc As PO_REQ_ACCT() = Nothing
        Dim Ncard As Integer = -1
        If Not IsNothing(_XDXRecord) Then
            For i As Integer = 0 To UBound(_XDXRecord)
                If CInt(_XDXRecord(i).LineNo) <> CInt(strLineNo) Then
                    Ncard = Ncard + 1
                    ReDim Preserve NewAc(Ncard)
                    NewAc(Ncard) = _XDXRecord(i)
                End If
            Next
        End If
        _XDXRecord = NewAc

        Try
            For Each dr As DataRow In _dtXDXRecord.Select("Line = '" & strLineNo & "'")
                _dtXDXRecord.Rows.Remove(dr)
            Next
        Catch ex As Exception
        End Try

        Call ComputeAccountTotals()
        Call BuildAccountClassInfo()

        Return ""
    End Function

    ''' <summary>
    ''' Replaces the item's description lines with strLines, one description record per line in
    ''' sequence 01, 02, ...
    ''' </summary>
    Protected Friend Function UpdateItemDescritpion(ByVal intItemPointer As Integer, ByVal strLines() As String) As String
        Dim strLineNo As String = CInt(_DLXRecord(intItemPointer).LineNo).ToString.PadLeft(4, "0"c)

        RemoveItemDescription(strLineNo)

        If IsNothing(strLines) Then Return ""

        Dim intNext As Integer = 0
        If Not IsNothing(_IDXRecord) Then intNext = UBound(_IDXRecord) + 1
        For intX As Integer = 0 To UBound(strLines)
            Dim strSeq As String = (intX + 1).ToString.PadLeft(2, "0"c)
            Dim NewID As New PO_REQ_DESC("Initialize")
            With NewID
                .RefYear = _POReqHeader.PrRefYear
                .LineNo = strLineNo
                .Seq = strSeq
                .Desc = strLines(intX)
            End With
            ReDim Preserve _IDXRecord(intNext)
            _IDXRecord(intNext) = NewID
            intNext += 1

            Dim datRow As DataRow = _dtDescription.NewRow
            datRow("Line") = strLineNo
            datRow("Description") = strLines(intX)
            datRow("Sequence") = strSeq
            _dtDescription.Rows.Add(datRow)
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Drops the description records and rows of one line number.
    ''' </summary>
    Private Sub RemoveItemDescription(ByVal strLineNo As String)
        Dim NewID As PO_REQ_DESC() = Nothing
        Dim Ncard As Integer = -1
        If Not IsNothing(_IDXRecord) Then
            For i As Integer = 0 To UBound(_IDXRecord)
                If CInt(_IDXRecord(i).LineNo) <> CInt(strLineNo) Then
                    Ncard = Ncard + 1
                    ReDim Preserve NewID(Ncard)
                    NewID(Ncard) = _IDXRecord(i)
                End If
            Next
        End If
        _IDXRecord = NewID

        Try
            For Each dr As DataRow In _dtDescription.Select("Line = '" & strLineNo & "'")
                _dtDescription.Rows.Remove(dr)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the account line of an item (by line number and account line, 1-based), adding it
    ''' with zero amounts when it is missing. Returns its index in _XDXRecord.
    ''' </summary>
    Private Function ItemAccountLineIndex(ByVal strLineNo As String, ByVal intAcctLine As Integer) As Integer
        If Not IsNothing(_XDXRecord) Then
            For i As Integer = 0 To UBound(_XDXRecord)
                If CInt(_XDXRecord(i).LineNo) = CInt(strLineNo) AndAlso CInt(_XDXRecord(i).AcctLine) = intAcctLine Then
                    Return i
                End If
            Next
        End If

        Dim objXDX As New PO_REQ_ACCT("Initialize")
        With objXDX
            .RefDist = _POReqHeader.RefDist
            .RefYear = _POReqHeader.PrRefYear
            .PrNo = _POReqHeader.PrNo
            .LineNo = strLineNo
            .AcctLine = intAcctLine.ToString.PadLeft(4, "0"c)
            .Percent = 0
            .Amount = 0
            .Tax = 0
        End With
        Dim intNew As Integer = 0
        If Not IsNothing(_XDXRecord) Then intNew = UBound(_XDXRecord) + 1
        ReDim Preserve _XDXRecord(intNew)
        _XDXRecord(intNew) = objXDX
        Return intNew
    End Function

    ''' <summary>
    ''' Stores the special-dollar (SD) amounts of an item, one per account in account order, and
    ''' their taxes when dblTaxes is given. ItemsRebuildAcctsAfterCommit then derives the percents.
    ''' </summary>
    Protected Friend Function ItemMoveSDAmounts(ByVal intItemPointer As Integer, ByVal dblAmounts() As Double, ByVal dblTaxes() As Double) As String
        If IsNothing(dblAmounts) Then Return ""
        Dim strLineNo As String = CInt(_DLXRecord(intItemPointer).LineNo).ToString.PadLeft(4, "0"c)

        For intX As Integer = 0 To UBound(dblAmounts)
            Dim intLine As Integer = ItemAccountLineIndex(strLineNo, intX + 1)
            _XDXRecord(intLine).Amount = Math.Round(dblAmounts(intX), 2, MidpointRounding.AwayFromZero)
            If Not IsNothing(dblTaxes) AndAlso intX <= UBound(dblTaxes) Then
                _XDXRecord(intLine).Tax = Math.Round(dblTaxes(intX), 2, MidpointRounding.AwayFromZero)
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Stores the special-percent (SP) percents of an item, one per account in account order.
    ''' ItemsRebuildAcctsAfterCommit then computes the amounts.
    ''' </summary>
    Protected Friend Function ItemMoveSPAmounts(ByVal intItemPointer As Integer, ByVal dblPercents() As Double) As String
        If IsNothing(dblPercents) Then Return ""
        Dim strLineNo As String = CInt(_DLXRecord(intItemPointer).LineNo).ToString.PadLeft(4, "0"c)

        For intX As Integer = 0 To UBound(dblPercents)
            Dim intLine As Integer = ItemAccountLineIndex(strLineNo, intX + 1)
            _XDXRecord(intLine).Percent = Math.Round(dblPercents(intX), 4, MidpointRounding.AwayFromZero)
        Next

        Return ""
    End Function

    ''' <summary>
    ''' After an item is committed: rebuilds its account lines from its split, then the account
    ''' totals and the account class information.
    ''' </summary>
    Protected Friend Function ItemsRebuildAcctsAfterCommit(ByVal intItemPointer As Integer) As String
        Call BuildAccountLineXDXRecord(intItemPointer)
        Call ComputeAccountTotals()
        Call BuildAccountClassInfo()
        Return ""
    End Function

    ''' <summary>
    ''' The items can be saved when none is left added and not committed, and the account lines of
    ''' every priced item ("Y" or "S") add up: SD amounts to the item's cost (with its tax when the
    ''' base tax shows on SD items) and SP percents to 100.
    ''' </summary>
    Protected Friend Function ItemsReadyForUpdate() As Boolean
        If IsNothing(_DLXRecord) Then Return True

        For intX As Integer = 0 To UBound(_DLXRecord)
            If _DLXRecord(intX).Status = "D" Then Continue For

            If AddedItemNotCommited(intX) Then
                MsgBox("Item " & ItemNumber(intX) & " has not been committed.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Return False
            End If

            If ItemPrint(intX) <> "Y" AndAlso ItemPrint(intX) <> "S" Then Continue For

            Dim strSplit As String = ItemSplit(intX)
            If strSplit <> "SD" AndAlso strSplit <> "SP" Then Continue For

            Dim intLine As Integer = CInt(_DLXRecord(intX).LineNo)
            Dim decAmount As Decimal = 0
            Dim decPercent As Decimal = 0
            If Not IsNothing(_XDXRecord) Then
                For Each tmpXDX As PO_REQ_ACCT In _XDXRecord
                    If CInt(tmpXDX.LineNo) = intLine Then
                        decAmount += Math.Round(CDec(tmpXDX.Amount), 2, MidpointRounding.AwayFromZero)
                        If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then decAmount += CDec(tmpXDX.Tax)
                        decPercent += CDec(tmpXDX.Percent)
                    End If
                Next
            End If

            If strSplit = "SD" Then
                Dim decCost As Decimal = 0
                Try
                    decCost = CDec(ItemTotalCost(intX))
                    If _USERSEC_PXENCM.DisplayBaseTaxOnSDItems Then decCost += CDec(SingleItemTaxTotal(intX))
                Catch ex As Exception
                End Try
                If decAmount <> decCost Then
                    MsgBox("The account amounts of item " & ItemNumber(intX) & " do not equal its total cost.", MsgBoxStyle.OkOnly, "Requisition Entry")
                    Return False
                End If
            ElseIf Math.Round(decPercent, 2, MidpointRounding.AwayFromZero) <> 100 Then
                MsgBox("The account percentages of item " & ItemNumber(intX) & " are not equal to 100.00%.", MsgBoxStyle.OkOnly, "Requisition Entry")
                Return False
            End If
        Next

        Return True
    End Function

#End Region

End Class
